Imports System.Runtime.InteropServices

''' <summary>
''' The user32 and gdi32 calls that ScreenCapture makes.
''' </summary>
Module LibWrap
    Enum BitBlt_Constants As Integer
        SRCCOPY = &HCC0020
    End Enum

    Declare Function GetDesktopWindow Lib "user32" () As IntPtr
    Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Declare Function GetWindowRect Lib "user32" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hDC As IntPtr) As IntPtr
    Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hDC As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As BitBlt_Constants) As Boolean
    Declare Function DeleteDC Lib "gdi32" (ByVal hDC As IntPtr) As Boolean
    Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean
End Module

<StructLayout(LayoutKind.Sequential)> _
Public Structure RECT
    Public left As Integer
    Public top As Integer
    Public right As Integer
    Public bottom As Integer
End Structure
