''' <summary>
''' Defines one date format string and a set of numeric enumerations. Because the module is Friend,
''' they are visible only inside this assembly, and its members can be named without the module
''' prefix. Most enums rely on implicit numbering: a member with no value takes the previous
''' member's value plus one. Inserting, removing or reordering a member therefore shifts every later
''' value. Several enums set explicit starting points, which leaves gaps. Flags, AlertAction and
''' Permission are built from powers of two, so their members can be combined with Or and tested
''' with And; the other enums are plain sequential codes.
''' </summary>
Friend Module modEnums
    ''' <summary>
    ''' In this .NET custom format string, uppercase MM is the month and HH is the 24-hour clock,
    ''' while lowercase mm is minutes. Swapping the case changes the output without raising an
    ''' error.
    ''' </summary>
    Public Const MySQLDateFormat As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>
    ''' Numbered 0 to 8. CheckAction uses the same order, so each position holds the same value in
    ''' both enums; for example BandwidthMonitor and Bandwidth are both 7.
    ''' </summary>
    Enum Actions
        DatabaseCheck
        Ping
        TCP
        UDP
        SNMP
        Perf
        System
        BandwidthMonitor
        SensorCheck
    End Enum
    Enum LTItemType
        ''' <summary>
        ''' The square brackets make this an escaped identifier. Its value is still 0, and the
        ''' numbering continues to Device = 4.
        ''' </summary>
        [Group]
        Client
        Location
        Computer
        Device
    End Enum
    Enum ConfigOutlookItems
        SystemBox
        AppSystem
        AppInterface
        TaskOpen
        TaskOpenHigh
        TaskOpenDue
        TaskFinish
        TaskFinishHigh
        TaskFinishDue
        TaskSystem
        CRMURL
    End Enum
    Enum CheckAction
        DatabaseCheck
        Ping
        TCP
        UDP
        SNMP
        Perf
        System
        Bandwidth
        Sensor
    End Enum
    Enum QuestionType
        Textbox
        RadioButton
        CheckBox
        DropDownList
        DateAndTime
    End Enum
    Enum TimeZones
        ''' <summary>
        ''' Each later member adds one to this starting value. That gives EST = -5, WET = 0, CET = 1
        ''' and NZST = 12, so any member inserted in the middle moves every value after it.
        ''' </summary>
        IDLW_International_Date_Line_West = -12
        NT_Nome_Time
        HAST_Hawaii_Aleutian_Standard_Time
        YST_Yukon_Standard_Time
        PST_Pacific_Standard_Time
        MST_Mountain_Standard_Time
        CST_Central_Standard_Time
        EST_Eastern_Standard_Time
        AST_Atlantic_Standard_Time
        BRT_Brasília_time
        BRST_Brasília_Summer_time
        AT_Azores_Time
        WET_Greenwich_Mean_Time
        CET_Central_European_Time
        EET_Eastern_European_Time
        MSK_Moscow_Time
        MSD_Moscow_Daylight_Time
        TJT_Tadjikistan_Pakistan_Time
        LKT_Lankan_BanglaDesh_Time
        CXT_Christmas_Island_Time
        AWST_Australian_Western_Standard_Time
        AWDT_Australian_Western_Daylight_Time
        AEST_Australian_Eastern_Standard_Time
        AEDT_Australian_Eastern_Daylight_Time
        NZST_New_Zealand_Standard_Time
    End Enum
    Enum KnownPorts
        FTP = 21
        ''' <summary>
        ''' Implicit numbering continues from FTP = 21, which makes SSH 22 and Telnet 23. The
        ''' explicit SMTP = 25 then skips 24.
        ''' </summary>
        SSH
        Telnet
        SMTP = 25
        WHOIS = 43
        DNS = 53
        Gopher = 70
        Finger = 79
        HTTP = 80
        POP3 = 110
        ident = 113
        NNTP = 119
        NetBIOSNS = 137
        NetBIOSS = 139
        IMAP4 = 143
        SNMP = 161
        LDAP = 389
        HTTPS = 443
        exec = 512
        ''' <summary>
        ''' Follows exec = 512, so Login is 513 and rsh is 514. Slingbox likewise becomes 5001 after
        ''' Universal = 5000.
        ''' </summary>
        Login
        rsh
        email = 587
        SOCKS = 1080
        MSSQL = 1433
        HP = 2381
        Xbox = 3074
        MySQL = 3306
        TermSvcs = 3389
        Ventrilo = 3784
        Radmin = 4899
        Universal = 5000
        Slingbox
        VNCJAVA = 5800
        Hewlett = 5814
        VNC = 5900
        X11 = 6000
        IRC = 6667
        BitTorrent = 6969
        HTTPP = 8080
        GoToMyPC = 8200
    End Enum
    Enum LTServiceCommands
        ''' <summary>
        ''' &amp;H80 is 128, and the members that follow spell out 129 to 139 explicitly.
        ''' LTSvcCommandIDs reaches the same values for the same names through implicit numbering.
        ''' </summary>
        UpdateSchedule = &H80
        SendInventory = 129
        SendDrives = 130
        SendProcesses = 131
        SendSpyware = 132
        SendApps = 133
        SendEvents = 134
        SendPrinters = 135
        SendStatus = 136
        SendScreen = 137
        SendServices = 138
        AnalyzeNetwork = 139
    End Enum
    Enum GroupTypes
        Original
        Permissions
        Exclusions
        Patching
        Organizational
        Monitoring
        Automation
        Template
    End Enum
    Enum ScheduleItems
        csSchedule
        csSystem
        csDrives
        csProcess
        csSpyware
        csSoftware
        csEvent
        csPrinters
        csPropagate
        csNetAnalysis
        csHotFixScan
        csServices
        csNetwork
        csSysInfo
        csProbeScan
    End Enum
    Enum IncidentType
        Normal
    End Enum
    Enum AlertStyles
        ''' <summary>
        ''' Continuous is 0, so each ordinal member's value equals its word; Once is 1, Third is 3
        ''' and Tenth is 10.
        ''' </summary>
        Continuous
        Once
        Second
        Third
        Fourth
        Fifth
        Sixth
        Seventh
        Eighth
        Ninth
        Tenth
    End Enum
    Enum FormatStringType
        URLEncode = 1
        RemoveBadChar
        RemoveFormatingChar
        ''' <summary>
        ''' This member is declared last but set explicitly to 0. URLEncode = 1 sets the others, so
        ''' RemoveBadChar is 2 and RemoveFormatingChar is 3, and declaration order does not match
        ''' value order.
        ''' </summary>
        ToLowerUpperFirst = 0
    End Enum
    Enum Compatiblity
        ''' <summary>
        ''' The members run from 1 through BASIC = 12, for example VISTA = 3 and LINUX = 11. Nothing
        ''' has the value 0.
        ''' </summary>
        Windows2012 = 1
        Windows7
        VISTA
        Win2003
        WinXP
        Win2000
        WinNT
        WinME
        Win98
        MAC
        LINUX
        BASIC
    End Enum
    Enum Comparors
        ''' <summary>
        ''' Sequential from 1 up to NotRegexLike = 11. These are single codes, not bits, so they
        ''' cannot be combined.
        ''' </summary>
        Equals = 1
        NotEquals
        GreaterThan
        LessThan
        Contains
        AnyThing
        InSet
        Between
        NotContains
        RegexLike
        NotRegexLike
    End Enum
    Enum CmdStatus
        Pending    'Default Status for non-issued commands
        Issued    'Once sent to the agent
        Executing    'Once an agent starts processing the command
        Success    'This will be the result for a successful one time command
        Failed    'This will be the sesult for a failed one time command
    End Enum
    Enum Flags
        ''' <summary>
        ''' Each member is a distinct power of two, so FastTalk Or LockDown gives 5, and a single
        ''' flag is tested with (value And LockDown) &lt;&gt; 0. The enum has no Flags attribute, so
        ''' ToString on a combined value returns the number rather than member names.
        ''' </summary>
        FastTalk = 1
        ProcessFilter = 2
        LockDown = 4
        EventFilter = 8
        Master = 16
        MonitorEnabled = 32
        LocalAccount = 64
        ProbeEnabled = 128
        ShadowProtect = 256
    End Enum
    Enum AlertAction
        RaiseAlert = 1
        ''' <summary>
        ''' Email has no explicit value, so it becomes RaiseAlert + 1 = 2, which still fits the
        ''' power-of-two pattern. The last member, CustomAlert5 = 524288, is bit 19. A combination
        ''' such as Email Or Ticket gives 1026.
        ''' </summary>
        Email
        Pager = 4
        Voice = 8
        Fax = 16
        Print = 32
        File = 64
        Messenger = 128
        InstantMsg = 256
        Script = 512
        Ticket = 1024
        RaiseWarning = 2048
        RaiseInformation = 4096
        CustomAlert1 = 8192
        CustomAlert2 = 16384
        CustomAlert3 = 32768
        TicketComment = 65536
        TicketResponse = 131072
        CustomAlert4 = 262144
        CustomAlert5 = 524288
    End Enum
    Enum Permission
        ''' <summary>
        ''' Four bits, so Read Or Change gives 3, and the full set of rights is 15.
        ''' </summary>
        Read = 1
        Change = 2
        Insert = 4
        Delete = 8
    End Enum
    Enum PrinterCapablities
        ''' <summary>
        ''' Plain sequential values from Other = 0 to Quality_Low = 20. Because they are not powers
        ''' of two, several capabilities cannot be packed into one value.
        ''' </summary>
        Other
        Color
        Duplex
        Copies
        Collation
        Stapling
        Transparency
        Punch
        Cover
        Bind
        Black_and_White
        One_Sided
        Two_Sided_Long
        Two_Sided_Short
        Portrait
        Landscape
        Reverse_Portrait
        Reverse_Landscape
        Quality_High
        Quality_Normal
        Quality_Low
    End Enum
    Enum Permissions
        ''' <summary>
        ''' Starts at 1 and rises by one per member, for example clients = 12, tickets = 47 and
        ''' regions = 93. Each value stands for one entry, and values cannot be combined.
        ''' </summary>
        allelse = 1
        appshistory
        commandshistory
        computershistory
        driveshistory
        processeshistory
        spywarehistory
        agentshistory
        agents
        agentalerts
        alerts
        clients
        commands
        computers
        config
        contacts
        defragmentation
        drives
        locations
        users
        errmsgs
        ipcountry
        ipprotocol
        ipservices
        logs
        network
        printers
        processes
        schedule
        scheduledcommands
        smartattributes
        software
        services
        availableapps
        errorlogs
        groups
        smartattributenames
        reports
        autostartup
        autostartupdefs
        datacache
        dynamicclients
        virusScanners
        routers
        links
        timeslips
        tickets
        ticketdata
        documents
        passwords
        projects
        usershistory
        remotecommands
        agentgroups
        autofixignore
        agentignore
        orderparts
        quotes
        networkdevices
        extrafield
        extrafielddata
        agentcommands
        agentcomputerdata
        auditactions
        commandactions
        configbackup
        configoutlook
        customcommands
        custommenus
        customtabs
        diskcleanup
        hotfixes
        hotfixmaster
        networkdrives
        processlist
        sensorchecks
        ticketdatatypes
        ticketstatus
        timecategory
        timers
        tweaks
        users_extend
        applicationblacklist
        applicationwhitelist
        failedemails
        informationbase
        licensemanagement
        productkeys
        probealerts
        snmptraps
        syslogtraps
        mactable
        regions
    End Enum
    Enum RegistryTypes
        ''' <summary>
        ''' Runs from 1 to 4, with rMulti = 4; 0 belongs to no member.
        ''' </summary>
        rString = 1
        rBinary
        rDWord
        rMulti
    End Enum
    Enum RemoteCommandIDs
        ''' <summary>
        ''' Implicit numbering runs from 1 up to getServices = 28. The explicit values that follow
        ''' leave several numbers unassigned: 29 to 34, 37, 41 to 42, 71, 76, 141 to 199 and 215 to
        ''' 297. A value in one of these gaps fails Enum.IsDefined, and its ToString is just the
        ''' number.
        ''' </summary>
        Update = 1
        Execute
        Install
        Upload
        DownLoad_LT
        DownLoad
        Dir
        MkDir
        RemDir
        MoveDir
        Redirect
        DnsLookup
        Ping
        ipRenew
        ipConfig
        getEvents
        getHardware
        getProcesses
        getSpyware
        getDiskInfo
        getSoftware
        UpdateSchedule
        RegRead
        RegWrite
        RegDelete
        INIRead
        INIWrite
        getServices
        FastTalk = 35
        ProcessFilter
        ''' <summary>
        ''' Setting 38 explicitly skips 37, so ProcessFilter is 36, AutoStartupDelete is 39 and
        ''' AutoStartupDeleteBoot is 40.
        ''' </summary>
        EventFilter = 38
        AutoStartupDelete
        AutoStartupDeleteBoot
        ''' <summary>
        ''' From 43 the count runs on to Suspend = 70, and MasterPC = 72 then skips 71.
        ''' </summary>
        getPrinters = 43
        printCancelAll
        printResume
        printDefault
        printTest
        KillProcess
        SaveTextFile
        ReadTextFile
        MoveFile
        DelFile
        CopyFile
        EjectCD
        Message
        MapDrive
        FindFile
        Service_Start
        Service_Stop
        CloseCD
        PlaySound
        PingLTS
        WaitForFile
        WakeOnLan
        IEOpenPage
        Hibernate
        Logoff
        Reboot
        Shutdown
        Suspend
        MasterPC = 72
        GET_ScreenShot
        RP_Kill
        RP_SendCommand
        ''' <summary>
        ''' Sniff = 77 skips 76, after RP_SendCommand = 75. Counting on from here reaches BitsUpload
        ''' = 140.
        ''' </summary>
        Sniff = 77
        Identify_OS
        Scan4Hosts
        PortScan
        qPing
        DoAnalysis
        WindowsUpdate
        LocalAgentMon
        LocalAgentMonRemove
        Defrag
        ScanDisk
        PerformanceCounter
        ScheduleTask
        RunProgram
        UninstallApp
        TestCPS
        ShareDir
        UnShareDir
        AddUser
        ChangePassword
        SNMPString
        InstallEvvalin_Obsolete
        UpdateEvvalin_Obsolete
        InstallHotFix
        ScanForHotFixes
        BackupSystem
        InstallTweak
        UninstallTweak
        ChangeServerAddress
        UpdateProbeDevice
        TFTPSend_Obsolete
        SNMPSET_Obsolete
        SNMPWalk
        ToggleProbe
        ChangeServiceLogin
        CheckFile
        LocalEvvaLin
        ZipFiles
        GetPortString
        ShadowProtectControl
        ShadowProtectCreate
        ShadowProtectEdit
        RunAsUser
        RunAsAdmin
        ChatToUser
        MessageToUser
        SendSystemInfo
        SendNetworkInventory
        TestMonitor
        ProbeControl
        CreateTunnel
        TunnelControl
        UpdatePlugins
        GetBackupJobs
        VirtualTelnetOpen
        VirtualTelnetSendRaw
        VirtualTelnetSendSecure
        VirtualTelnetClose
        VirtualSshOpen
        VirtualSshSendRaw
        VirtualSshSendSecure
        VirtualSshClose
        BitsDownload
        BitsUpload
        ''' <summary>
        ''' This starts a second block at 200 that runs to iSetTracingOptions = 214. After it come
        ''' iDelay = 298 and iFlushAndSend = 299.
        ''' </summary>
        iSendScreenshot = 200
        iRemote_Success
        iSendSnifferLog
        iSubmitReport
        CleanDisk
        SendDirectoryCache
        SendRegistryCache
        SendDriveCache
        SendRegKeyCache
        LabVNC
        LockDown
        ScriptCheckin
        ScriptRemoteCheckin
        BackupJobUpdate
        iSetTracingOptions
        iDelay = 298
        iFlushAndSend
    End Enum
    Enum AgentCommandIDs
        ''' <summary>
        ''' Runs from 1 to cmdSendCollectedSnmpData = 28. The explicit 30 on the last member leaves
        ''' 29 unused.
        ''' </summary>
        cmdStatus = 1
        cmdFinishCommand
        cmdInventory
        cmdGetSchedule
        cmdAlert
        cmdGetConfig
        cmdSmart
        cmdConfig
        cmdSaveLogs
        cmdReport
        cmdProbeConfig
        cmdProbeDeviceStatus
        cmdProbeDeviceInventory
        cmdProbeDeviceConfig
        cmdProbeAlert
        cmdGetTemplate
        cmdSendTemplate
        cmdSendChat
        cmdSendMessage
        cmdRunScriptonMe
        cmdSendTicketStatus
        cmdSendCollectedData
        cmdGetBackupJobs
        cmdBackupJobStatus
        cmdGetDestinationImages
        cmdGetPlugins
        cmdGetSelfProbeTemplates
        cmdSendCollectedSnmpData
        cmdGetAvailbleLanguages = 30
    End Enum
    Enum LTSvcCommandIDs
        ''' <summary>
        ''' Starts at 128, like LTServiceCommands, and continues past that enum's end.
        ''' WriteLastContactDate is 140, KillVNC is 141 and KillTrays is 142.
        ''' </summary>
        UpdateSchedule = &H80
        SendInventory
        SendDrives
        SendProcesses
        SendSpyware
        SendApps
        SendEvents
        SendPrinters
        SendStatus
        SendScreen
        SendServices
        AnalyzeNetwork
        WriteLastContactDate
        KillVNC
        KillTrays
    End Enum
    Enum RestartOptions
        ''' <summary>
        ''' LogOff is 0, ShutDown 1, Reboot 2, PowerOff 8 and PatchReboot 16. A VB hex literal such
        ''' as &amp;HFFFFFFFF wraps to a negative Integer, so Suspend is -1 and Hibernate is -2.
        ''' Since -1 has every bit set, combining Suspend with any member using Or still gives -1.
        ''' </summary>
        LogOff
        PowerOff = &H8
        Reboot = &H2
        ShutDown = &H1
        Suspend = &HFFFFFFFF
        Hibernate = &HFFFFFFFE
        PatchReboot = &H10
    End Enum
    Enum SnmpInterfaceData
        ''' <summary>
        ''' Numbered 0 to 21 in declaration order. The ifHC members take 14 to 21, so inserting a
        ''' member earlier in the list shifts them.
        ''' </summary>
        ifInOctets
        ifInUcastPkts
        ifInNucastPkts
        ifInDiscards
        ifInErrors
        ifOutOctets
        ifOutUcastPkts
        ifOutNUCastPkts
        ifOutDiscards
        ifOutErrors
        ifInMulticastPkts
        ifInBroadcastPkts
        ifOutMulticastPkts
        ifOutBroadcastPkts
        ifHCInOctets
        ifHCInUcastPkts
        ifHCInMulticastPkts
        ifHCInBroadcastPkts
        ifHCOutOctets
        ifHCOutUcastPkts
        ifHCOutMulticastPkts
        ifHCOutBroadcastPkts
    End Enum
End Module
