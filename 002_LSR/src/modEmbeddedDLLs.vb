' Lets the program load dependent assemblies stored as embedded resources. InitEmbeddedDllHandler
' must run before any such assembly is first needed. It caches the resource names and hooks
' AssemblyResolve, whose handler maps a requested name to a resource and loads the assembly from
' its bytes.
Imports System.Reflection
Module modEmbeddedDLLs
    Public Resources As ArrayList

    Public Sub InitEmbeddedDllHandler()
        Resources = New ArrayList(Assembly.GetExecutingAssembly.GetManifestResourceNames())
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
    End Sub

    Function CurrentDomain_AssemblyResolve(ByVal sender As Object, ByVal e As System.ResolveEventArgs) As System.Reflection.Assembly
        Dim str As IO.Stream = Nothing
        Try
            Dim strName As String() = e.Name.Split(","c)
            ' Only the simple name before the first comma is used, so version and culture are
            ' ignored. For example, "ICSharpCode.SharpZipLib, Version=..." is looked up as this
            ' assembly's name followed by ".ICSharpCode.SharpZipLib.dll".
            Dim dllName As String = Assembly.GetExecutingAssembly.GetName().Name & "." & strName(0) & ".dll"
            Console.WriteLine(dllName)
            If Resources.Contains(dllName) Then str = Assembly.GetExecutingAssembly.GetManifestResourceStream(dllName)
            ' Returning Nothing, as also happens on any exception, leaves the runtime to report
            ' the assembly as not found.
            If str Is Nothing Then Return Nothing
            Dim arrAssembly(str.Length) As Byte
            str.Read(arrAssembly, 0, str.Length)
            Return System.Reflection.Assembly.Load(arrAssembly)
        Catch ex As Exception
            Return Nothing
        Finally
            If str IsNot Nothing Then str.Dispose()
        End Try
    End Function

End Module
