''' <summary>
''' The recorder's start. Slots of Arguments: 0 the program, 1 the action, 3 To, 4 Subject, 5 Body,
''' 8 the file name, 11 the zip flag, 13 the SMTP server, 14 From. A slot not given reads as "",
''' and the zip flag as False.
''' </summary>
Module modMain
    Public Arguments(14) As String

    <STAThread()> _
    Public Sub Main()
        ' SharpZipLib is embedded, so the handler must be in place before ZipFile is reached.
        InitEmbeddedDllHandler()
        SetArguments(Environment.GetCommandLineArgs())
        Application.EnableVisualStyles()
        Application.Run(MainForm)
    End Sub

    Public Sub SetArguments(ByVal args() As String)
        For i As Integer = 0 To Arguments.Length - 1
            If i < args.Length Then Arguments(i) = args(i) Else Arguments(i) = ""
        Next
        If Arguments(11) = "" Then Arguments(11) = "False"
    End Sub
End Module
