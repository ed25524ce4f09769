Module ModCompatiblity
    ''' <summary>
    ''' The Compatiblity member of the system this runs on: the Windows versions by their version
    ''' numbers, MAC and LINUX under Mono, BASIC for anything else.
    ''' </summary>
    Public Function CompatiblityLevel(ByVal n As Integer) As Compatiblity
        Dim v As Version = Environment.OSVersion.Version
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Unix
                If IO.Directory.Exists("/System/Library") Then Return Compatiblity.MAC
                Return Compatiblity.LINUX
            Case PlatformID.MacOSX
                Return Compatiblity.MAC
            Case PlatformID.Win32Windows
                If v.Minor >= 90 Then Return Compatiblity.WinME
                If v.Minor >= 10 Then Return Compatiblity.Win98
            Case PlatformID.Win32NT
                If v >= New Version(6, 2) Then Return Compatiblity.Windows2012
                If v >= New Version(6, 1) Then Return Compatiblity.Windows7
                If v.Major = 6 Then Return Compatiblity.VISTA
                If v >= New Version(5, 2) Then Return Compatiblity.Win2003
                If v >= New Version(5, 1) Then Return Compatiblity.WinXP
                If v.Major = 5 Then Return Compatiblity.Win2000
                Return Compatiblity.WinNT
        End Select
        Return Compatiblity.BASIC
    End Function

    ''' <summary>
    ''' True where the system is Windows at the given level or newer (newer members are lower).
    ''' </summary>
    Public Function CompatOS(ByVal Level As Compatiblity) As Boolean
        Dim current As Compatiblity = GlobalSettings(GSettings.Compatiblity)
        Return current <= Level AndAlso current < Compatiblity.MAC
    End Function
End Module
