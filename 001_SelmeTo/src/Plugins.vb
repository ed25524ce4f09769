' Finds plugin DLLs in the Plugins folder under BasePath, loads each one from its bytes, and keeps
' one ITray instance per command number. The constructor loads the plugins. Initialize then hands
' every plugin a shared clsTrayhost, and DecommissionPlugins shuts them down. Through clsTrayhost,
' plugins forward calls to RLTSVC and read console and user values from ModMain. Errors are logged
' rather than rethrown.
Imports System.IO
Imports System.Reflection
Imports EvvaLin.Interfaces
Public Class clsPlugin
    ''' <summary>
    ''' Keyed by each plugin's CommandNumber. Values are ITray instances.
    ''' </summary>
    Friend TrayPlugin As New Hashtable
    Friend PluginHost As SelmeTo.clsTrayhost
    Sub New()
        LoadPlugins()
    End Sub
    ''' <summary>
    ''' Every plugin gets the same host object. One Try wraps the whole loop, so an exception from
    ''' one plugin's Initialize stops the plugins after it.
    ''' </summary>
    Public Sub Initialize()
        Dim tmpPlug As ITray
        Try
            PluginHost = New clsTrayhost
            For Each tmpPlug In TrayPlugin.Values
                tmpPlug.Initialize(PluginHost)
            Next
        Catch ex As Exception
            LogError.LogEvent("Plugin Init Error:" & ex.Message, False)
        End Try
    End Sub
    Public Sub DecommissionPlugins()
        Dim tmpPlug As ITray
        Try
            For Each tmpPlug In TrayPlugin.Values
                tmpPlug.Decommision()
            Next
        Catch ex As Exception
            LogError.LogEvent("Plugin Decomm Error:" & ex.Message, False)
        End Try
    End Sub
    Public Sub LoadPlugins()
        Dim Pindex As Integer
        Try
            ' Environment variables in BasePath are expanded, so a value such as %ProgramFiles%
            ' resolves. If the folder is missing, nothing is loaded.
            If Directory.Exists(Environment.ExpandEnvironmentVariables(BasePath & "\Plugins\")) = False Then Exit Sub
            Dim flist() As String = Directory.GetFileSystemEntries(Environment.ExpandEnvironmentVariables(BasePath & "\Plugins\"), "*.dll")

            For Pindex = 0 To flist.Length - 1
                Try
                    ' Skips the shared interfaces assembly so it is not loaded a second time. The
                    ' per-file Try lets one bad DLL fail without stopping the rest.
                    If Not flist(Pindex).EndsWith("interfaces.dll") Then
                        Dim pFI As New FileStream(flist(Pindex), FileMode.Open, FileAccess.Read, FileShare.Read)
                        Dim bFile(CInt(pFI.Length) - 1) As Byte
                        pFI.Read(bFile, 0, CInt(pFI.Length))
                        pFI.Close()
                        pFI = Nothing

                        Dim Plugin As System.Reflection.Assembly
                        ' Loading from a byte array means the DLL file is already closed once the
                        ' assembly is in memory.
                        Plugin = System.Reflection.Assembly.Load(bFile)
                        LogError.LogEvent("Plugin Loaded:" & flist(Pindex), False)
                        Dim PluginType As Type
                        Dim GotPlugin As Type
                        ' Only public, non-abstract types whose interface lookup for ITray
                        ' succeeds (case-insensitive) are created.
                        For Each PluginType In Plugin.GetTypes()
                            If PluginType.IsPublic Then
                                If Not ((PluginType.Attributes _
                                         And TypeAttributes.Abstract) _
                                        = TypeAttributes.Abstract) Then
                                    GotPlugin = PluginType.GetInterface _
                                                ("EvvaLin.Interfaces.ITray", True)
                                    If Not GotPlugin Is Nothing Then
                                        Dim Pins As ITray
                                        Pins = CType(Plugin.CreateInstance(PluginType.FullName), ITray)
                                        ' When two plugins report the same CommandNumber, the
                                        ' first one loaded is kept and the later one is dropped.
                                        If TrayPlugin.ContainsKey(Pins.CommandNumber) = False Then TrayPlugin.Add(Pins.CommandNumber, Pins)
                                    End If
                                    GotPlugin = Nothing
                                End If
                            End If
                        Next
                    End If
                Catch ex As Exception
                    LogError.LogEvent("Plugin Loading Error:" & ex.Message, False)
                End Try
            Next
        Catch ex As Exception
            LogError.LogEvent("Plugin Load Error:" & ex.Message, False)
        End Try
    End Sub
End Class
Class clsTrayhost
    Implements ITrayHost
    ''' <summary>
    ''' Forwards the call to RLTSVC. If that throws, the error is logged and Nothing is returned.
    ''' </summary>
    Function CallServicePlugin(ByVal ConsoleNumber As Integer, ByVal CommandNumber As Integer, ByVal Param As Object) As Object Implements ITrayHost.CallServicePlugin
        Dim Result As Object
        Result = Nothing
        Try
            Result = RLTSVC.MessageFromTray(ConsoleNumber, CommandNumber, Param)
        Catch ex As Exception
            LogError.LogEvent("Plugin Call Service Error:" & ex.Message, False)
        End Try
        Return Result
    End Function
    ReadOnly Property ServiceObject() As Object Implements EvvaLin.Interfaces.ITrayHost.ServiceObject
        Get
            Return RLTSVC
        End Get
    End Property
    ''' <summary>
    ''' These properties read ModMain's values live on each call, so plugins see current values.
    ''' </summary>
    ReadOnly Property ConsoleNumber() As Integer Implements EvvaLin.Interfaces.ITrayHost.ConsoleNumber
        Get
            Return ModMain.ConsoleNumber
        End Get
    End Property
    ReadOnly Property DesktopConsole() As Integer Implements EvvaLin.Interfaces.ITrayHost.DesktopConsole
        Get
            Return ModMain.DesktopConsole
        End Get
    End Property
    ReadOnly Property UserName() As String Implements EvvaLin.Interfaces.ITrayHost.UserName
        Get
            Return ModMain.UserName
        End Get
    End Property

End Class
