Imports EvvaLin.Interfaces
''' <summary>
''' A tray plug-in for the tests: it calls the service through the host when it is initialised
''' and when it is decommissioned.
''' </summary>
Public Class TestPlugin
    Implements ITray
    Private Host As ITrayHost

    Public ReadOnly Property CommandNumber() As Integer Implements ITray.CommandNumber
        Get
            Return 4242
        End Get
    End Property

    Public Sub Initialize(ByVal Host As ITrayHost) Implements ITray.Initialize
        Me.Host = Host
        Host.CallServicePlugin(Host.ConsoleNumber, CommandNumber, "initialised for " & Host.UserName)
    End Sub

    Public Sub Decommision() Implements ITray.Decommision
        Host.CallServicePlugin(Host.ConsoleNumber, CommandNumber, "decommissioned")
    End Sub
End Class
