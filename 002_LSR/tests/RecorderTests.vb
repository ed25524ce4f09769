Imports System.IO
Imports System.IO.Compression
''' <summary>
''' The recorder's jobs through its own code. The report is built once per run (modActions keeps
''' it), so every test works on the same two frames.
''' </summary>
Module RecorderTests
    Private ReadOnly Dir As String = Path.Combine(Environment.GetEnvironmentVariable("Temp"), "lsrtests")

    Private Function Solid(ByVal c As Color) As Bitmap
        Dim bmp As New Bitmap(1600, 900)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(c)
        End Using
        Return bmp
    End Function

    Public Sub CaptureEqualToLastFrameAddsNone()
        InitEmbeddedDllHandler()
        Directory.CreateDirectory(Dir)
        Dim recorder As New MainForm
        recorder.AddFrame(Solid(Color.Red))
        recorder.AddFrame(Solid(Color.Red))
        recorder.AddFrame(Nothing)
        Check(Frames.Count = 1, "an equal capture and no capture add no frame")
        recorder.AddFrame(Solid(Color.Blue))
        Check(Frames.Count = 2, "a new capture adds a frame")
        Using pic As Image = Image.FromStream(New MemoryStream(Frames(1).Image))
            Check(pic.Width = 1024 AndAlso pic.Height = 576, "the frame is resized to 1024 wide: " & pic.Size.ToString)
        End Using
    End Sub

    Public Sub ReportHoldsBothPicturesInOrder()
        Dim report As String = GenerateReport(Frames)
        Check(report.Contains("multipart/related"), "an MHTML document")
        Dim first As Integer = report.IndexOf(Convert.ToBase64String(Frames(0).Image, Base64FormattingOptions.InsertLineBreaks))
        Dim second As Integer = report.IndexOf(Convert.ToBase64String(Frames(1).Image, Base64FormattingOptions.InsertLineBreaks))
        Check(first > 0 AndAlso second > first, "both pictures, in order")
        Check(report.IndexOf("Step 1:") < report.IndexOf("Step 2:") AndAlso report.Contains("<img src=""cid:step2.jpg"">"), "the page lists the steps")
    End Sub

    Public Sub PresetSaveWritesTheReportWithoutTheChooser()
        SetArguments({"LSR.exe", "save", "", "", "", "", "", "", Path.Combine(Dir, "steps.txt")})
        FinishRecording()
        Check(OutPutFileName.Replace("\", "/") = Path.Combine(Dir, "steps.mht"), "the .mht extension is forced: " & OutPutFileName)
        Check(File.ReadAllText(OutPutFileName) = GenerateReport(Frames), "the saved file is the report")
        ' A name without a folder stays in the current one, and a capitalized Preview saves once
        ' the report exists.
        Environment.CurrentDirectory = Dir
        SetArguments({"LSR.exe", "Preview", "", "", "", "", "", "", "nofolder.mht"})
        FinishRecording()
        Check(File.Exists(Path.Combine(Dir, "nofolder.mht")), "saved in the current folder: " & OutPutFileName)
        SetArguments({"LSR.exe", "save", "", "", "", "", "", "", Path.Combine(Dir, "missing", "steps.mht")})
        Dim failed As Boolean
        Try
            FinishRecording()
        Catch ex As IOException
            failed = True
        End Try
        Check(failed AndAlso OutPutFileName = "nofolder.mht", "a failed write is not recorded as saved: " & OutPutFileName)
    End Sub

    Public Sub PresetSaveZippedHoldsTheReport()
        SetArguments({"LSR.exe", "save", "", "", "", "", "", "", Path.Combine(Dir, "steps.mht"), "", "", "True"})
        FinishRecording()
        Check(OutPutFileName.Replace("\", "/") = Path.Combine(Dir, "steps.zip"), "the archive is written: " & OutPutFileName)
        Using zip As ZipArchive = Compression.ZipFile.OpenRead(OutPutFileName), reader As New StreamReader(zip.GetEntry("Steps.mht").Open())
            Check(reader.ReadToEnd() = GenerateReport(Frames), "the archive holds the report, byte for byte")
        End Using
    End Sub

    Public Sub EmailOverSmtpCarriesTheReport()
        Dim port As Integer = FreePort()
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", "-u -W ignore -m smtpd -n -c DebuggingServer 127.0.0.1:" & port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            Threading.Thread.Sleep(1500)
            SetArguments({"LSR.exe", "email", "", "help@example.org", "Steps", "See the steps", "", "", "", "", "", "False", "", "127.0.0.1:" & port, "user@example.org"})
            FinishRecording()
        Finally
            Threading.Thread.Sleep(500)
            server.Kill()
        End Try
        Dim mail As String = server.StandardOutput.ReadToEnd()
        Check(mail.Contains("To: help@example.org") AndAlso mail.Contains("Subject: Steps"), "the mail reaches the server")
        Check(mail.Contains("filename=Steps.mht"), "the report is attached")
        Check(Not File.Exists(Path.Combine(Environment.GetEnvironmentVariable("Temp"), "Steps.mht")), "the temp report is removed")
    End Sub

    Public Sub FailedPresetEmailReturnsToTheChooser()
        Dim asked As Boolean
        Dim chooser As New Timer With {.Interval = 500}
        AddHandler chooser.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms
                                         If TypeOf frm Is frmActionChooser Then
                                             chooser.Stop()
                                             asked = True
                                             frm.Close()
                                             Exit For
                                         End If
                                     Next
                                 End Sub
        chooser.Start()
        ' Neither SMTP slots nor a mail client, and Mono cannot open the mail link.
        SetArguments({"LSR.exe", "email"})
        FinishRecording()
        Check(asked, "the chooser asks instead of taking the preset action again")
    End Sub
End Module
