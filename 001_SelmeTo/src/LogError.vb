''' <summary>
''' The tray client's log: one dated line an event, in SelmeTo.log in the program's folder.
''' </summary>
Module LogError
    Public Sub LogEvent(ByVal Text As String, ByVal IsDebug As Boolean)
        Try
            IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "SelmeTo.log"), Now.ToString(MySQLDateFormat) & " " & Text & Environment.NewLine)
        Catch
        End Try
    End Sub
End Module
