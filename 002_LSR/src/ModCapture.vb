''' <summary>
''' Captures the screen by synthesizing a Ctrl and Print Screen press and release. It then waits
''' briefly for the image to reach the clipboard and returns the clipboard bitmap.
''' </summary>
Module ModCapture

#Region "DLL Calls"
    Friend Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
#End Region

    Public Function DoCapture() As Bitmap
        keybd_event(Keys.ControlKey, 29, 1, 0)
        keybd_event(Keys.PrintScreen, 42, 1, 0)
        keybd_event(Keys.ControlKey, 29, 3, 0)
        keybd_event(Keys.PrintScreen, 42, 3, 0)
        Application.DoEvents()
        Threading.Thread.Sleep(100)
        Return Clipboard.GetData("Bitmap")
    End Function
End Module
