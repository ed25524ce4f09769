Namespace EvvaLin.Interfaces
    ''' <summary>
    ''' A tray plug-in: the tray loads it from its Plugins folder, keyed by CommandNumber, hands it
    ''' the host in Initialize and calls Decommision when it exits.
    ''' </summary>
    Public Interface ITray
        ReadOnly Property CommandNumber() As Integer
        Sub Initialize(ByVal Host As ITrayHost)
        Sub Decommision()
    End Interface

    ''' <summary>
    ''' What the tray offers its plug-ins: calls to the service and the session they run in.
    ''' </summary>
    Public Interface ITrayHost
        Function CallServicePlugin(ByVal ConsoleNumber As Integer, ByVal CommandNumber As Integer, ByVal Param As Object) As Object
        ReadOnly Property ServiceObject() As Object
        ReadOnly Property ConsoleNumber() As Integer
        ReadOnly Property DesktopConsole() As Integer
        ReadOnly Property UserName() As String
    End Interface
End Namespace
