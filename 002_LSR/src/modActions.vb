' Turns the recorded frames into one report string and delivers it as preset arguments or the user
' choose: a preview in the shell's viewer, an email by SMTP or a mail client, or a file on disk.
' FinishRecording generates the report once into the module field OutPut and dispatches to an
' action. The actions write the report through WriteFile, can pack it with ZipFile, and pass it
' through the fixed temp path %Temp%\Steps.mht. SaveFile records where the report ended up in
' OutPutFileName.
Imports System.Net.Mail
Module modActions
    ''' <summary>
    ''' Cached report text. Empty means it has not been generated yet, so later calls to
    ''' FinishRecording reuse it instead of rebuilding it from Frames.
    ''' </summary>
    Dim OutPut As String = ""
    Public OutPutFileName As String = ""
    Public Sub FinishRecording()
        ' A preset action in Arguments(1) skips the chooser dialog. An empty one asks the user,
        ' and the dialog's Action is used as returned.
        Dim action As String = Arguments(1)
        If Arguments(1) = "" Then
            Dim nFrm As New frmActionChooser()
            nFrm.ShowDialog(MainForm)
            action = nFrm.Action
            nFrm.Dispose()
            nFrm = Nothing
        End If

        ' A preview asked for after the report already exists is turned into a save, so a preset
        ' "preview" shows the report once and then saves it instead of previewing again.
        If action.ToLower = "preview" And OutPut <> "" Then
            action = "save"
        End If

        If OutPut = "" Then
            MainForm.Cursor = Cursors.WaitCursor
            OutPut = GenerateReport(Frames)
            MainForm.Cursor = Cursors.Default
        End If

        ' Matching ignores case. "exit" and any unrecognised action end without delivering
        ' anything.
        Select Case action.ToLower
            Case "email"
                EmailFile(OutPut)
            Case "preview"
                PreviewFile(OutPut)
                ' After the viewer closes, the method runs again so a further action can be
                ' chosen. The cached OutPut keeps the report from being regenerated.
                FinishRecording()
            Case "save"
                SaveFile(OutPut)
            Case "exit"
                Return
        End Select
    End Sub

#Region "Actions"
    Sub PreviewFile(ByRef report As String)
        Const FileName = "%Temp%\Steps.mht"
        WriteFile(report, FileName)
        Dim p As Process
        Dim si As New ProcessStartInfo(Environment.ExpandEnvironmentVariables(FileName))
        si.UseShellExecute = True
        p = Process.Start(si)
        If p IsNot Nothing Then
            ' Blocks until the viewer process ends, when the shell started one, so the next
            ' FinishRecording call waits for the preview to be closed.
            p.WaitForExit()
        End If
    End Sub

    Sub EmailFile(ByRef report As String)
        Dim FileName As String = "%Temp%\Steps.mht"

        WriteFile(report, FileName)
        ' With the zip flag set, the attachment becomes the zip beside the temp report,
        ' %Temp%\Steps.zip.
        If Arguments(11) = True Then
            FileName = ZipFile(FileName)
        End If

        ' Direct SMTP is used only when server, recipient, subject, body and sender are all
        ' non-empty. Otherwise a mail client is tried.
        If Arguments(13) <> "" AndAlso Arguments(3) <> "" AndAlso Arguments(4) <> "" AndAlso Arguments(5) <> "" AndAlso Arguments(14) <> "" Then
            Dim Server = Arguments(13)
            Dim Port As Integer = 25
            ' A port may follow the server after a colon: "mailhost:587" gives server "mailhost"
            ' and port 587. Without a colon the port stays 25.
            If Arguments(13).IndexOf(":"c) > -1 Then
                Server = Arguments(13).Substring(0, Arguments(13).IndexOf(":"))
                Port = CInt(Arguments(13).Substring(Arguments(13).IndexOf(":") + 1))
            End If
            Dim mSMTP As New SmtpClient(Server, Port)
            Dim oMessage As New MailMessage(Arguments(14), Arguments(3), Arguments(4), Arguments(5))
            Dim oAttachment As New Attachment(Environment.ExpandEnvironmentVariables(FileName))
            oMessage.Attachments.Add(oAttachment)
            mSMTP.Send(oMessage)
            ' Disposing the message also disposes its attachment, releasing the file so the temp
            ' cleanup below can delete it.
            oMessage.Dispose()
        Else
            Try
                Dim EmailApp As Object = Nothing
                Try
                    ' A running Outlook instance is reused, or a new one is created. If both fail,
                    ' EmailApp stays Nothing and the mailto link is used instead.
                    EmailApp = GetObject(, "outlook.application")
                Catch
                    Try
                        EmailApp = CreateObject("outlook.application")
                    Catch
                    End Try
                End Try
                If EmailApp IsNot Nothing Then
                    ' Item type 0 is a mail item. It is displayed for the user to review and send
                    ' rather than sent directly.
                    Dim EmailMessage As Object = EmailApp.CreateItem(0)
                    With EmailMessage
                        .To = Arguments(3)
                        .Subject = Arguments(4)
                        .Body = Arguments(5)
                        .Attachments.Add(Environment.ExpandEnvironmentVariables(FileName), 1)
                    End With
                    EmailMessage.Display()
                Else
                    ' Open the URL
                    Dim info As New ProcessStartInfo("mailto:" & Uri.EscapeUriString(Arguments(3)) & _
                                                     "?Subject=" & Uri.EscapeUriString(Arguments(4)) & _
                                                     "&Message=" & Uri.EscapeUriString(Arguments(5) & " Recorded Steps in file " & FileName) & _
                                                     "&Attachment=" & Uri.EscapeUriString(Environment.ExpandEnvironmentVariables(FileName)))

                    ' The shell hands the mailto link to the system's registered mail handler,
                    ' with each part URI-escaped.
                    info.UseShellExecute = True
                    Dim proc As Process = Process.Start(info)
                End If
            Catch ex As Exception
                ' Any failure in the client or link path returns the user to the action choice,
                ' also after a preset action, which would otherwise be taken again.
                Arguments(1) = ""
                FinishRecording()
            End Try
        End If

        ' Both temp files are removed after every email path, whichever delivery route ran.
        If System.IO.File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\Steps.mht")) Then System.IO.File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\Steps.mht"))
        If System.IO.File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\Steps.zip")) Then System.IO.File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\Steps.zip"))
    End Sub

    Sub SaveFile(ByRef report As String)
        ' A preset target path in Arguments(8) skips the save dialog.
        Dim FileName As String = Arguments(8)
        If FileName = "" Then
            Dim sFrm As New SaveFileDialog()
            If Arguments(11) = True Then
                sFrm.Filter = "ZipFiles (*.zip)|*.zip"
            Else
                sFrm.Filter = "HTML Archive (*.mht)|*.mht"
            End If
            sFrm.ShowDialog(MainForm)
            FileName = sFrm.FileName
        End If
        ' A cancelled dialog leaves FileName empty, so nothing is written and OutPutFileName keeps
        ' its old value.
        If FileName = "" Then
            Return
        End If
        If System.IO.File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\Steps.mht")) Then System.IO.File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\Steps.mht"))
        If Arguments(11) = True Then
            ' The target gets a .zip extension in the same folder, so "D:\out\steps.mht" becomes
            ' "D:\out\steps.zip". An existing file at that path is deleted first, so Copy does not
            ' fail.
            FileName = IO.Path.Combine(IO.Path.GetDirectoryName(Environment.ExpandEnvironmentVariables(FileName)), IO.Path.GetFileNameWithoutExtension(FileName) & ".zip")
            If System.IO.File.Exists(FileName) Then
                System.IO.File.Delete(FileName)
            End If
            ' The report is written to the temp .mht, zipped beside it, and the zip is copied to
            ' the target. The temp .mht is deleted afterwards.
            System.IO.File.Copy(ZipFile(WriteFile(report, "%Temp%\Steps.mht")), FileName)
            If System.IO.File.Exists(Environment.ExpandEnvironmentVariables("%Temp%\Steps.mht")) Then System.IO.File.Delete(Environment.ExpandEnvironmentVariables("%Temp%\Steps.mht"))
        Else
            ' WriteFile may change the extension, so its returned path is the one kept.
            FileName = WriteFile(report, FileName)
        End If

        OutPutFileName = FileName
    End Sub

    Function WriteFile(ByRef report As String, ByVal FileName As String) As String
        Try
            ' Variables are expanded and any extension is replaced with .mht in the same folder,
            ' so "C:\out\report.txt" becomes "C:\out\report.mht".
            FileName = IO.Path.Combine(IO.Path.GetDirectoryName(Environment.ExpandEnvironmentVariables(FileName)), IO.Path.GetFileNameWithoutExtension(Environment.ExpandEnvironmentVariables(FileName)) & ".mht")
            ' False opens the file for overwrite, so an existing report is replaced rather than
            ' appended to.
            Dim objSWrite As New IO.StreamWriter(FileName, False)
            objSWrite.Write(report)
            objSWrite.Close()
            objSWrite.Dispose()
        Catch ex As Exception
            ' A failed write is passed on, so no caller goes on with a missing file.
            Throw
        End Try
        ' Callers must use this returned path, since it can differ from the one passed in.
        Return FileName
    End Function

    Function ZipFile(ByVal FileName As String) As String
        Try
            Dim file As System.IO.FileStream = _
             New System.IO.FileStream(Environment.ExpandEnvironmentVariables(FileName), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            ' The whole source file is read into memory. The upper bound of Length - 1 gives
            ' exactly Length bytes.
            Dim file_buffer(file.Length - 1) As Byte
            file.Read(file_buffer, 0, file_buffer.Length)
            file.Close()
            ' The zip goes beside the source with the same base name, replacing any existing zip.
            FileName = IO.Path.GetDirectoryName(Environment.ExpandEnvironmentVariables(FileName)) & "\" & IO.Path.GetFileNameWithoutExtension(FileName) & ".zip"
            If System.IO.File.Exists(FileName) Then
                System.IO.File.Delete(FileName)
            End If
            Dim zip_file_data As ICSharpCode.SharpZipLib.Zip.ZipOutputStream = New _
             ICSharpCode.SharpZipLib.Zip.ZipOutputStream(System.IO.File.Create(FileName))
            ' Set settings for greatest compression.
            zip_file_data.SetLevel(9)
            ' Compress the data.
            Dim entry As ICSharpCode.SharpZipLib.Zip.ZipEntry = New _
             ICSharpCode.SharpZipLib.Zip.ZipEntry(IO.Path.GetFileNameWithoutExtension(Environment.ExpandEnvironmentVariables(FileName)) & ".mht")
            ' The single entry is named after the zip's base name with .mht, so "Steps.zip" holds
            ' "Steps.mht".
            zip_file_data.PutNextEntry(entry)
            zip_file_data.Write(file_buffer, 0, file_buffer.Length)
            ' End the compressing.
            zip_file_data.Finish()
            zip_file_data.Close()
        Catch ex As Exception
            Throw
        End Try
        ' The returned path is the zip, with environment variables already expanded.
        Return FileName
    End Function
#End Region
End Module
