' Stand-in for the monitoring agent's service, which the tray client talks to: a console program
' that publishes the service object (LTSVC.Common.TrayService) over .NET Remoting TCP on
' 127.0.0.1, at the TrayPort value of the service's registry key (default 42000).
Imports System.Collections
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports Microsoft.Win32

Module Program
    Sub Main()
        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\EvvaLin\Service")
        Dim port As Integer = CInt(key.GetValue("TrayPort", 42000))
        key.CreateSubKey("Settings").Close()
        key.Close()
        Dim props As New Hashtable
        props("port") = port
        props("bindTo") = "127.0.0.1"
        ChannelServices.RegisterChannel(New TcpServerChannel(props, Nothing), False)
        Dim service As New LTSVC.Common.TrayService
        RemotingServices.Marshal(service, "TrayService")
        Console.WriteLine("Service stand-in listening on 127.0.0.1:" & port & "; mailbox " & service.MailRoot)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
