Imports System.Reflection
''' <summary>
''' Runs every public Sub of the modules whose names end in "Tests", in order, and closes with
''' "N passed, N failed".
''' </summary>
Module Runner
    <STAThread()> _
    Function Main() As Integer
        Dim passed, failed As Integer
        ' Kept before any test redirects Console.Out.
        Dim stdout As IO.TextWriter = Console.Out
        For Each t As Type In GetType(Runner).Assembly.GetTypes()
            If Not t.Name.EndsWith("Tests") Then Continue For
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                Try
                    m.Invoke(Nothing, Nothing)
                    passed += 1
                    stdout.WriteLine("ok   " & t.Name & "." & m.Name)
                Catch ex As TargetInvocationException
                    failed += 1
                    stdout.WriteLine("FAIL " & t.Name & "." & m.Name & ": " & ex.InnerException.ToString)
                End Try
            Next
        Next
        stdout.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    ''' <summary>A loopback port that no one listens on.</summary>
    Function FreePort() As Integer
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
    End Function

    Sub Check(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception("check failed: " & what)
    End Sub
End Module
