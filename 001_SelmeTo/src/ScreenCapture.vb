Module ScreenCapture
    ''' <summary>
    ''' Saves the desktop as "ltss-" &amp; c &amp; ".jpg" in the TempDir setting's folder, after
    ''' environment variables are expanded. Errors are logged and never thrown to the caller.
    ''' </summary>
    Public Sub CaptureScreen(ByVal c As String)
        Try
            ' On systems that fail this check the method does nothing and logs nothing.
            If ModCompatiblity.CompatOS(modEnums.Compatiblity.WinNT) Then
                Dim handleWindow As IntPtr = LibWrap.GetDesktopWindow()
                If handleWindow = IntPtr.Zero Then
                    LogError.LogEvent("Capture GetDesktopWindow Error", False)
                    Exit Sub
                End If

                Dim handleContext As IntPtr = LibWrap.GetWindowDC(handleWindow)
                If handleContext = IntPtr.Zero Then
                    LogError.LogEvent("Capture GetWindowDC Error", False)
                    Exit Sub
                End If
                Dim handleMemContext As IntPtr

                Dim width, height As Integer
                Dim rectWindow As New RECT

                LibWrap.GetWindowRect(handleWindow, rectWindow)
                ' The capture size is the desktop window rectangle. For example, left 0 and right
                ' 1920 give a width of 1920.
                width = (rectWindow.right - rectWindow.left)
                height = (rectWindow.bottom - rectWindow.top)

                handleMemContext = LibWrap.CreateCompatibleDC(handleContext)
                If Not handleMemContext = IntPtr.Zero Then
                    Dim memoryHandle As IntPtr = LibWrap.CreateCompatibleBitmap(handleContext, width, height)
                    Dim oldHandle As IntPtr = LibWrap.SelectObject(handleMemContext, memoryHandle)

                    Call LibWrap.BitBlt(handleMemContext, 0, 0, width, height, handleContext, 0, 0, LibWrap.BitBlt_Constants.SRCCOPY)

                    ' The old object is selected back into the memory DC before it is deleted, so
                    ' no DC still holds the bitmap when FromHbitmap reads it.
                    Call LibWrap.SelectObject(handleMemContext, oldHandle)
                    Call LibWrap.DeleteDC(handleMemContext)

                    Dim data As Image = Nothing
                    data = Image.FromHbitmap(memoryHandle)
                    ' The Image keeps its own pixel data, so the GDI bitmap can be freed before
                    ' saving.
                    LibWrap.DeleteObject(memoryHandle)

                    Dim myEncoderParameters As New Imaging.EncoderParameters(1)
                    ' The quality scale runs from 0 to 100. CLng picks the Long overload that the
                    ' Quality parameter expects.
                    myEncoderParameters.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, CLng(50))
                    Dim jpgEncoder As Imaging.ImageCodecInfo = GetEncoderInfo("image/jpeg")

                    ' A file left by an earlier capture with the same c is removed before Save
                    ' writes the new one.
                    If System.IO.File.Exists(SystemCmds.ExpandEnvironment(Settings.SystemSettings(ServiceSettings.TempDir).ToString() & "\ltss-" & c & ".jpg")) Then System.IO.File.Delete(SystemCmds.ExpandEnvironment(Settings.SystemSettings(ServiceSettings.TempDir).ToString() & "\ltss-" & c & ".jpg"))

                    data.Save(SystemCmds.ExpandEnvironment(Settings.SystemSettings(ServiceSettings.TempDir).ToString() & "\ltss-" & c & ".jpg"), jpgEncoder, myEncoderParameters)
                    data.Dispose()
                    data = Nothing
                    jpgEncoder = Nothing
                    myEncoderParameters.Dispose()
                    myEncoderParameters = Nothing
                Else
                    LogError.LogEvent("Capture CreateCompatibleDC Error", False)
                End If
                LibWrap.ReleaseDC(handleWindow, handleContext)
            End If
        Catch ex As Exception
            LogError.LogEvent("Capture " & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first encoder whose MimeType equals mimeType exactly, or Nothing if none
    ''' matches.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal mimeType As String) As Imaging.ImageCodecInfo

        Dim j As Integer
        Dim encoders As Imaging.ImageCodecInfo()

        encoders = Imaging.ImageCodecInfo.GetImageEncoders()

        For j = 0 To encoders.Length - 1

            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next

        Return Nothing

    End Function

End Module
