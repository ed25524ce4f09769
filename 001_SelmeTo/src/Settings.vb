Imports Microsoft.Win32

Module Settings
    Public gID As String = "0"
    Public GlobalSettings As Hashtable
    Public Const WelcomeMessage As String = "Thank you for using EvvaLin."
    ''' <summary>
    ''' A bound of 60 gives 61 slots, 0 to 60, one for each ServiceSettings member from ReportFreq =
    ''' 0 to ProxyPassword = 60. The loads below use literal indices that follow that enum.
    ''' LoadSettings never fills slot 16, so it stays Nothing.
    ''' </summary>
    Public SystemSettings(60) As Object

    ''' <summary>
    ''' Numbering starts at 1. These values are the keys of GlobalSettings.
    ''' </summary>
    Enum GSettings
        Compatiblity = 1
        NoDebug
        NoExit
    End Enum
    Enum ServiceSettings
        ReportFreq = 0
        UpdateTime
        SoftwareTime
        BackupTime
        PatchTime
        CacheDir
        TempDir
        CachePatch
        CacheSoftware
        CacheUpdate
        AllowVNCDisable
        VNCMode
        RebootMode
        BackupServer
        BackupUser
        BackupPass
        ServerAddress
        TrayText
        SupportURL
        ShowTicket
        HelpURL
        ShowHelp
        CustomURL
        ShowCustom
        ShowTray
        AddRemDesc
        Debuging
        NewMessageText
        NewRSSFeedText
        EnableRSS
        RSSFeedAddress1
        RSSFeedAddress2
        RSSFeedAddress3
        RSSFeedAddress4
        ShowTicketStatus
        BalloonTipTitleText
        VNCConnectMessage
        VerifyLookupEmail
        TicketFromName
        TicketSubjectName
        TechConnectedTitle
        SystemMessageTitle
        ServiceTicketTitle
        InterruptUserWithChat
        NewTechChatMessage
        ChatTitle
        NoExit
        RegEditMode
        FileExMode
        ScreenShotMode
        WindowsUpdateMode
        RestartLogoffMessage
        ShutdownMessage
        FileExpMessage
        RegExpMessage
        ScreenShotMessage
        EventLogMode
        DisablePoweredBy
        ProxyServerURL
        ProxyUsername
        ProxyPassword
    End Enum
    ''' <summary>
    ''' Always returns True. Failures are only logged, and the affected fields keep whatever they
    ''' held before.
    ''' </summary>
    Public Function LoadSettings() As Boolean
        Dim h As New Hashtable
        Try
            Try
                ' A missing value, or a LTServiceName shorter than two characters, throws here,
                ' and NOVNC falls back to False.
                NOVNC = CBool(modRegistry.RegRead("HKLU\Software\" & MainRegkey & "\" & LTServiceName.Substring(2) & ":NOVNC", 0))
            Catch
                NOVNC = False
            End Try

            h.Add(GSettings.Compatiblity, ModCompatiblity.CompatiblityLevel(0))
            h.Add(GSettings.NoDebug, False)
            ' GlobalSettings is replaced only after both entries have been added.
            GlobalSettings = h
            h = Nothing
        Catch ex As Exception
            LogError.LogEvent("Settings " & ex.Message & ex.StackTrace, False)
        End Try
        Dim reg As RegistryKey
        Dim doFind As Boolean
        Try
            ' If the native key is missing, or its ServerPassword is absent (the "-9998"
            ' sentinel), the Wow6432Node copy is tried. When that copy exists, both base keys are
            ' rewritten so that every later read uses it.
            If X64 Then
                reg = Registry.LocalMachine.OpenSubKey(EvvaLinSvcBaseRegKey)
                If reg Is Nothing Then
                    doFind = True
                Else
                    If CStr(reg.GetValue("ServerPassword", "-9998")) = "-9998" Then
                        doFind = True
                    End If
                    ' TrayPort is read only when the native key opens. Otherwise it keeps its
                    ' prior value.
                    TrayPort = CInt(reg.GetValue("TrayPort", "42000").ToString)
                    reg.Close()
                End If
                reg = Nothing
                If doFind Then
                    ' Replace rewrites every "SOFTWARE\" in the path. For example, "SOFTWARE\X\"
                    ' becomes "SOFTWARE\Wow6432Node\X\".
                    reg = Registry.LocalMachine.OpenSubKey(EvvaLinSvcBaseRegKey.Replace("SOFTWARE\", "SOFTWARE\Wow6432Node\"))
                    If Not reg Is Nothing Then
                        EvvaLinSvcBaseRegKey = EvvaLinSvcBaseRegKey.Replace("SOFTWARE\", "SOFTWARE\Wow6432Node\")
                        EvvaLinBaseRegKey = EvvaLinBaseRegKey.Replace("SOFTWARE\", "SOFTWARE\Wow6432Node\")
                        reg.Close()
                    End If
                    reg = Nothing
                End If
            End If
        Catch
        End Try
        Dim sp() As String
        Try
            ' Creates the per-user key if it is absent and opens it writable.
            RegTech = Registry.CurrentUser.CreateSubKey(EvvaLinSvcBaseRegKey & "Tray\", RegistryKeyPermissionCheck.ReadWriteSubTree)
            ' If the Settings key is missing, reg is Nothing and the first GetValue throws. The
            ' catch then leaves every SystemSettings slot unchanged, not set to its default.
            reg = Registry.LocalMachine.OpenSubKey(EvvaLinSvcBaseRegKey & "\Settings")
            SystemSettings(10) = reg.GetValue("AllowVNCDisable", "1")
            SystemSettings(22) = reg.GetValue("CustomURL", "")
            SystemSettings(23) = reg.GetValue("ShowCustom", "0")
            ' CBool accepts "0", "1", "True" or "False". Any other text throws, and the outer
            ' catch then skips every read that follows.
            If CBool(SystemSettings(23)) Then
                Try
                    ' The expected format is "menu|url". For example, "Help|page" gives CMENU
                    ' "Help" and CURL "page". Text after a second "|" is dropped. Without a "|",
                    ' CMENU and CURL keep their prior values.
                    If CStr(SystemSettings(22)).IndexOf("|"c) > -1 Then
                        sp = CStr(SystemSettings(22)).Split("|"c)
                        CMENU = sp(0)
                        CURL = sp(1)
                    End If
                Catch
                    CMENU = ""
                    CURL = ""
                End Try
            End If
            SystemSettings(25) = reg.GetValue("AddRemDesc", "0")
            SystemSettings(10) = reg.GetValue("AllowVNCDisable", "1")
            SystemSettings(15) = reg.GetValue("BackupPass", "")
            SystemSettings(13) = reg.GetValue("BackupServer", "")
            SystemSettings(3) = reg.GetValue("BackupTime", #1/4/2007 3:00:00 AM#)
            SystemSettings(14) = reg.GetValue("BackupUser", "")
            SystemSettings(5) = reg.GetValue("CacheDir", "%windir%\Temp\LTCache")
            SystemSettings(7) = reg.GetValue("CachePatch", "1")
            SystemSettings(8) = reg.GetValue("CacheSoftware", "1")
            SystemSettings(9) = reg.GetValue("CacheUpdate", "1")
            SystemSettings(22) = reg.GetValue("CustomURL", "")
            SystemSettings(26) = reg.GetValue("Debuging", "0")
            SystemSettings(20) = reg.GetValue("HelpURL", "")
            SystemSettings(4) = reg.GetValue("PatchTime", #1/4/2007 4:00:00 AM#)
            SystemSettings(12) = reg.GetValue("RebootMode", "1")
            SystemSettings(0) = reg.GetValue("ReportFreq", "300")
            SystemSettings(23) = reg.GetValue("ShowCustom", "0")
            SystemSettings(21) = reg.GetValue("ShowHelp", "1")
            SystemSettings(19) = reg.GetValue("ShowTicket", "1")
            SystemSettings(24) = reg.GetValue("ShowTray", "1")
            SystemSettings(2) = reg.GetValue("SoftwareTime", #1/4/2007 5:00:00 AM#)
            SystemSettings(18) = reg.GetValue("SupportURL", "")
            ' Kept unexpanded here. ScreenCapture expands it when it builds the file path.
            SystemSettings(6) = reg.GetValue("TempDir", "%windir%\Temp")
            SystemSettings(17) = reg.GetValue("TrayText", "EvvaLin Network Monitoring Software")
            SystemSettings(1) = reg.GetValue("UpdateTime", #1/17/2007 1:00:00 AM#)
            SystemSettings(11) = reg.GetValue("VNCMode", "1")
            SystemSettings(27) = reg.GetValue("NewMessageText", "New Message Received")
            SystemSettings(28) = reg.GetValue("NewRSSFeedText", "RSS Feed Updated")
            SystemSettings(29) = reg.GetValue("EnableRSS", "1")
            SystemSettings(30) = reg.GetValue("RSSFeedAddress1", "http://feeds.foxnews.com/foxnews/world?format=xml")
            SystemSettings(31) = reg.GetValue("RSSFeedAddress2", "http://rss.cnn.com/rss/cnn_topstories.rss")
            SystemSettings(32) = reg.GetValue("RSSFeedAddress3", "")
            SystemSettings(33) = reg.GetValue("RSSFeedAddress4", "")
            SystemSettings(34) = reg.GetValue("ShowTicketStatus", "1")
            SystemSettings(35) = reg.GetValue("BalloonTipTitleText", "EvvaLin")
            SystemSettings(36) = reg.GetValue("VNCConnectMessage", "A Technician would like to take control of this session would you like to proceed?")
            SystemSettings(37) = reg.GetValue("VerifyLookupEmail", "1")
            SystemSettings(38) = reg.GetValue("TicketFromName", "From:")
            SystemSettings(39) = reg.GetValue("TicketSubjectName", "Subject:")
            SystemSettings(40) = reg.GetValue("TechConnectedTitle", "A Technician is Connected")
            SystemSettings(41) = reg.GetValue("SystemMessageTitle", "EvvaLin System Message")
            SystemSettings(42) = reg.GetValue("ServiceTicketTitle", "Create Service Ticket")
            SystemSettings(43) = reg.GetValue("InterruptUserWithChat", "1")
            SystemSettings(44) = reg.GetValue("NewTechChatMessage", "A Technician wants to chat with you")
            SystemSettings(45) = reg.GetValue("ChatTitle", "Chat")
            SystemSettings(46) = reg.GetValue("NoExit", "0")
            SystemSettings(47) = reg.GetValue("RegEditMode", "1")
            SystemSettings(48) = reg.GetValue("FileExMode", "1")
            SystemSettings(49) = reg.GetValue("ScreenShotMode", "1")
            SystemSettings(50) = reg.GetValue("WindowsUpdateMode", "0")
            SystemSettings(51) = reg.GetValue("RestartLogoffMessage", "The system is requesting a logoff or restart of the computer, would you like to proceed?")
            SystemSettings(52) = reg.GetValue("ShutdownMessage", "The system is requesting to shutdown the computer would you like to proceed?")
            SystemSettings(53) = reg.GetValue("FileExpMessage", "A Technician is requesting Access to the File Explorer would you like to Allow this?")
            SystemSettings(54) = reg.GetValue("RegExpMessage", "A Technician is requesting Access to the Registry Editor would you like to Allow this?")
            SystemSettings(55) = reg.GetValue("ScreenShotMessage", "A Technician is requesting a screen capture would you like to Allow this?")
            SystemSettings(56) = reg.GetValue("EventLogMode", "0")
            SystemSettings(57) = reg.GetValue("DisablePoweredBy", "0")
            SystemSettings(58) = reg.GetValue("ProxyServerURL", "")
            SystemSettings(59) = reg.GetValue("ProxyUsername", "")
            SystemSettings(60) = reg.GetValue("ProxyPassword", "")
            reg.Close()
        Catch ex As Exception
            LogError.LogEvent("Settings " & ex.Message & ex.StackTrace, False)
        End Try
        reg = Nothing
        Return True
    End Function
    ''' <summary>
    ''' The flag is carried inside the string itself. Int(NOVNC) turns True into -1, so the path
    ''' ends in ":NOVNC:-1", or ":NOVNC:0" for False. LoadSettings reads it back with CBool, which
    ''' treats -1 as True.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            modRegistry.RegWrite("HKLU\Software\" & MainRegkey & "\" & LTServiceName.Substring(2) & ":NOVNC:" & CStr(Int(NOVNC)), 0)
        Catch ex As Exception
            LogError.LogEvent("Settings " & ex.Message & ex.StackTrace, False)
        End Try
    End Sub

End Module
