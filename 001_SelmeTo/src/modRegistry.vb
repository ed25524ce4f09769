Imports Microsoft.Win32

''' <summary>
''' Registry access by path: "HIVE\key:value" to read, "HIVE\key:value:data" to write. HKLU is the
''' current user's hive, HKLM the machine's.
''' </summary>
Module modRegistry
    Public Function RegRead(ByVal RegPath As String, ByVal n As Integer) As Object
        Dim parts() As String = RegPath.Split(":"c)
        Using key As RegistryKey = Hive(parts(0)).OpenSubKey(KeyName(parts(0)))
            If key Is Nothing Then Return Nothing
            Return key.GetValue(parts(1))
        End Using
    End Function

    Public Sub RegWrite(ByVal RegPath As String, ByVal n As Integer)
        Dim parts() As String = RegPath.Split(New Char() {":"c}, 3)
        Using key As RegistryKey = Hive(parts(0)).CreateSubKey(KeyName(parts(0)))
            key.SetValue(parts(1), parts(2))
        End Using
    End Sub

    Private Function Hive(ByVal KeyPath As String) As RegistryKey
        If KeyPath.StartsWith("HKLM\") Then Return Registry.LocalMachine
        Return Registry.CurrentUser
    End Function

    Private Function KeyName(ByVal KeyPath As String) As String
        Return KeyPath.Substring(KeyPath.IndexOf("\"c) + 1)
    End Function
End Module
