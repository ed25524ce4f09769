Imports Microsoft.Win32

Module Settings
    Public gID As String = "0"
    Public GlobalSettings As Hashtable
    Public Const WelcomeMessage As String = "Thank you for using EvvaLin."
    ''' <summary>
    ''' A bound of 60 gives 61 slots, 0 to 60, one for each ServiceSettings member from ReportFreq =
    ''' 0 to ProxyPassword = 60, and the loads below index it by that enum. LoadSettings never fills
    ''' ServerAddress, slot 16, so it stays Nothing.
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
            SystemSettings(ServiceSettings.AllowVNCDisable) = reg.GetValue("AllowVNCDisable", "1")
            SystemSettings(ServiceSettings.CustomURL) = reg.GetValue("CustomURL", "")
            SystemSettings(ServiceSettings.ShowCustom) = reg.GetValue("ShowCustom", "0")
            ' CBool accepts "0", "1", "True" or "False". Any other text throws, and the outer
            ' catch then skips every read that follows.
            If CBool(SystemSettings(ServiceSettings.ShowCustom)) Then
                Try
                    ' The expected format is "menu|url". For example, "Help|page" gives CMENU
                    ' "Help" and CURL "page". Text after a second "|" is dropped. Without a "|",
                    ' CMENU and CURL keep their prior values.
                    If CStr(SystemSettings(ServiceSettings.CustomURL)).IndexOf("|"c) > -1 Then
                        sp = CStr(SystemSettings(ServiceSettings.CustomURL)).Split("|"c)
                        CMENU = sp(0)
                        CURL = sp(1)
                    End If
                Catch
                    CMENU = ""
                    CURL = ""
                End Try
            End If
            SystemSettings(ServiceSettings.AddRemDesc) = reg.GetValue("AddRemDesc", "0")
            SystemSettings(ServiceSettings.AllowVNCDisable) = reg.GetValue("AllowVNCDisable", "1")
            SystemSettings(ServiceSettings.BackupPass) = reg.GetValue("BackupPass", "")
            SystemSettings(ServiceSettings.BackupServer) = reg.GetValue("BackupServer", "")
            SystemSettings(ServiceSettings.BackupTime) = reg.GetValue("BackupTime", #1/4/2007 3:00:00 AM#)
            SystemSettings(ServiceSettings.BackupUser) = reg.GetValue("BackupUser", "")
            SystemSettings(ServiceSettings.CacheDir) = reg.GetValue("CacheDir", "%windir%\Temp\LTCache")
            SystemSettings(ServiceSettings.CachePatch) = reg.GetValue("CachePatch", "1")
            SystemSettings(ServiceSettings.CacheSoftware) = reg.GetValue("CacheSoftware", "1")
            SystemSettings(ServiceSettings.CacheUpdate) = reg.GetValue("CacheUpdate", "1")
            SystemSettings(ServiceSettings.CustomURL) = reg.GetValue("CustomURL", "")
            SystemSettings(ServiceSettings.Debuging) = reg.GetValue("Debuging", "0")
            SystemSettings(ServiceSettings.HelpURL) = reg.GetValue("HelpURL", "")
            SystemSettings(ServiceSettings.PatchTime) = reg.GetValue("PatchTime", #1/4/2007 4:00:00 AM#)
            SystemSettings(ServiceSettings.RebootMode) = reg.GetValue("RebootMode", "1")
            SystemSettings(ServiceSettings.ReportFreq) = reg.GetValue("ReportFreq", "300")
            SystemSettings(ServiceSettings.ShowCustom) = reg.GetValue("ShowCustom", "0")
            SystemSettings(ServiceSettings.ShowHelp) = reg.GetValue("ShowHelp", "1")
            SystemSettings(ServiceSettings.ShowTicket) = reg.GetValue("ShowTicket", "1")
            SystemSettings(ServiceSettings.ShowTray) = reg.GetValue("ShowTray", "1")
            SystemSettings(ServiceSettings.SoftwareTime) = reg.GetValue("SoftwareTime", #1/4/2007 5:00:00 AM#)
            SystemSettings(ServiceSettings.SupportURL) = reg.GetValue("SupportURL", "")
            ' Kept unexpanded here. ScreenCapture expands it when it builds the file path.
            SystemSettings(ServiceSettings.TempDir) = reg.GetValue("TempDir", "%windir%\Temp")
            SystemSettings(ServiceSettings.TrayText) = reg.GetValue("TrayText", "EvvaLin Network Monitoring Software")
            SystemSettings(ServiceSettings.UpdateTime) = reg.GetValue("UpdateTime", #1/17/2007 1:00:00 AM#)
            SystemSettings(ServiceSettings.VNCMode) = reg.GetValue("VNCMode", "1")
            SystemSettings(ServiceSettings.NewMessageText) = reg.GetValue("NewMessageText", "New Message Received")
            SystemSettings(ServiceSettings.NewRSSFeedText) = reg.GetValue("NewRSSFeedText", "RSS Feed Updated")
            SystemSettings(ServiceSettings.EnableRSS) = reg.GetValue("EnableRSS", "1")
            SystemSettings(ServiceSettings.RSSFeedAddress1) = reg.GetValue("RSSFeedAddress1", "http://feeds.foxnews.com/foxnews/world?format=xml")
            SystemSettings(ServiceSettings.RSSFeedAddress2) = reg.GetValue("RSSFeedAddress2", "http://rss.cnn.com/rss/cnn_topstories.rss")
            SystemSettings(ServiceSettings.RSSFeedAddress3) = reg.GetValue("RSSFeedAddress3", "")
            SystemSettings(ServiceSettings.RSSFeedAddress4) = reg.GetValue("RSSFeedAddress4", "")
            SystemSettings(ServiceSettings.ShowTicketStatus) = reg.GetValue("ShowTicketStatus", "1")
            SystemSettings(ServiceSettings.BalloonTipTitleText) = reg.GetValue("BalloonTipTitleText", "EvvaLin")
            SystemSettings(ServiceSettings.VNCConnectMessage) = reg.GetValue("VNCConnectMessage", "A Technician would like to take control of this session would you like to proceed?")
            SystemSettings(ServiceSettings.VerifyLookupEmail) = reg.GetValue("VerifyLookupEmail", "1")
            SystemSettings(ServiceSettings.TicketFromName) = reg.GetValue("TicketFromName", "From:")
            SystemSettings(ServiceSettings.TicketSubjectName) = reg.GetValue("TicketSubjectName", "Subject:")
            SystemSettings(ServiceSettings.TechConnectedTitle) = reg.GetValue("TechConnectedTitle", "A Technician is Connected")
            SystemSettings(ServiceSettings.SystemMessageTitle) = reg.GetValue("SystemMessageTitle", "EvvaLin System Message")
            SystemSettings(ServiceSettings.ServiceTicketTitle) = reg.GetValue("ServiceTicketTitle", "Create Service Ticket")
            SystemSettings(ServiceSettings.InterruptUserWithChat) = reg.GetValue("InterruptUserWithChat", "1")
            SystemSettings(ServiceSettings.NewTechChatMessage) = reg.GetValue("NewTechChatMessage", "A Technician wants to chat with you")
            SystemSettings(ServiceSettings.ChatTitle) = reg.GetValue("ChatTitle", "Chat")
            SystemSettings(ServiceSettings.NoExit) = reg.GetValue("NoExit", "0")
            SystemSettings(ServiceSettings.RegEditMode) = reg.GetValue("RegEditMode", "1")
            SystemSettings(ServiceSettings.FileExMode) = reg.GetValue("FileExMode", "1")
            SystemSettings(ServiceSettings.ScreenShotMode) = reg.GetValue("ScreenShotMode", "1")
            SystemSettings(ServiceSettings.WindowsUpdateMode) = reg.GetValue("WindowsUpdateMode", "0")
            SystemSettings(ServiceSettings.RestartLogoffMessage) = reg.GetValue("RestartLogoffMessage", "The system is requesting a logoff or restart of the computer, would you like to proceed?")
            SystemSettings(ServiceSettings.ShutdownMessage) = reg.GetValue("ShutdownMessage", "The system is requesting to shutdown the computer would you like to proceed?")
            SystemSettings(ServiceSettings.FileExpMessage) = reg.GetValue("FileExpMessage", "A Technician is requesting Access to the File Explorer would you like to Allow this?")
            SystemSettings(ServiceSettings.RegExpMessage) = reg.GetValue("RegExpMessage", "A Technician is requesting Access to the Registry Editor would you like to Allow this?")
            SystemSettings(ServiceSettings.ScreenShotMessage) = reg.GetValue("ScreenShotMessage", "A Technician is requesting a screen capture would you like to Allow this?")
            SystemSettings(ServiceSettings.EventLogMode) = reg.GetValue("EventLogMode", "0")
            SystemSettings(ServiceSettings.DisablePoweredBy) = reg.GetValue("DisablePoweredBy", "0")
            SystemSettings(ServiceSettings.ProxyServerURL) = reg.GetValue("ProxyServerURL", "")
            SystemSettings(ServiceSettings.ProxyUsername) = reg.GetValue("ProxyUsername", "")
            SystemSettings(ServiceSettings.ProxyPassword) = reg.GetValue("ProxyPassword", "")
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
