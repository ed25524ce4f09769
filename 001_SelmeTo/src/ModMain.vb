Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Web
Imports System.Xml
Imports LTSVC.Common
Imports Microsoft.Win32

''' <summary>
''' The tray client's start, and what the forms, settings and plug-ins share.
''' </summary>
Module ModMain
    Public Const MainRegkey As String = "EvvaLin"
    Public Const LTServiceName As String = "LTService"
    Public RLTSVC As TrayService
    Public ConsoleNumber As Integer
    Public DesktopConsole As Integer
    Public UserName As String
    Public MainIcon As Icon
    Public RegTech As RegistryKey
    Public languageObject As clsLanguage
    Public frmChatWindow As frmChat
    Public frmMSG As frmInbox
    Public NOVNC As Boolean
    Public X64 As Boolean = Environment.Is64BitOperatingSystem
    Public TrayPort As Integer = 42000
    Public CMENU As String = ""
    Public CURL As String = ""
    Public BasePath As String = Application.StartupPath
    Public TrayIcon As NotifyIcon
    Public TrayPlugins As clsPlugin

    <STAThread()> _
    Public Sub Main()
        Application.EnableVisualStyles()
        StartTray()
        Application.Run()
    End Sub

    ''' <summary>
    ''' Loads the settings, connects to the service, loads the plug-ins and shows the tray icon
    ''' with the menu that the settings call for.
    ''' </summary>
    Public Sub StartTray()
        LoadSettings()
        ConsoleNumber = Process.GetCurrentProcess.SessionId
        DesktopConsole = ConsoleNumber
        UserName = SystemInformation.UserName
        MainIcon = Icon.FromHandle(My.Resources.Message.GetHicon())
        languageObject = New clsLanguage
        If ChannelServices.GetChannel("tcp") Is Nothing Then ChannelServices.RegisterChannel(New TcpClientChannel(), False)
        RLTSVC = Activator.GetObject(GetType(TrayService), "tcp://127.0.0.1:" & TrayPort & "/TrayService")
        TrayPlugins = New clsPlugin
        TrayPlugins.Initialize()
        Dim menu As New ContextMenuStrip
        Dim items As New List(Of String) From {"Messages and Tickets", "Chat"}
        If CInt(SystemSettings(PARAMETER.USERSUBMITALLOWED)) = 1 Then items.Insert(0, "New Service Ticket")
        If CBool(SystemSettings(ServiceSettings.ShowCustom)) AndAlso CMENU <> "" Then items.Add(CMENU)
        If Not CBool(SystemSettings(ServiceSettings.NoExit)) Then items.Add("Exit")
        For Each item As String In items
            menu.Items.Add(New ToolStripMenuItem(item, Nothing, AddressOf DoCustomCommand, item))
        Next
        TrayIcon = New NotifyIcon With {.Icon = MainIcon, .Text = SystemSettings(ServiceSettings.TrayText), .ContextMenuStrip = menu, .Visible = True}
    End Sub

    ''' <summary>
    ''' Runs a menu item by its Name.
    ''' </summary>
    Public Sub DoCustomCommand(ByVal sender As Object, ByVal e As EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "New Service Ticket", "NewTicketToolStripMenuItem"
                Using frm As New Report
                    If frm.ShowDialog() = DialogResult.OK Then SendTicket(frm)
                End Using
                If frmMSG IsNot Nothing Then frmMSG.UpdateInbox()
            Case "Messages and Tickets"
                If frmMSG Is Nothing Then frmMSG = New frmInbox
                frmMSG.Show()
                frmMSG.Activate()
            Case "Chat"
                If frmChatWindow Is Nothing Then frmChatWindow = New frmChat
                frmChatWindow.Show()
                frmChatWindow.Activate()
            Case "Exit"
                TrayPlugins.DecommissionPlugins()
                SaveSettings()
                TrayIcon.Dispose()
                Application.Exit()
            Case CMENU
                Try
                    Process.Start(CURL)
                Catch ex As Exception
                    LogError.LogEvent("Custom Menu " & ex.Message, False)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Sends the dialog's ticket: subject, body, From, CC, the checked importance and the file
    ''' that tbMain.Tag names (1 the screenshot, 2 the recorded steps).
    ''' </summary>
    Private Sub SendTicket(ByVal frm As Report)
        Dim attachment As String = ""
        If frm.tbMain.Tag.ToString = "1" Then attachment = SystemCmds.ExpandEnvironment(SystemSettings(ServiceSettings.TempDir).ToString & "\ltss-" & ConsoleNumber & ".jpg")
        If frm.tbMain.Tag.ToString = "2" Then attachment = SystemCmds.ExpandEnvironment("%windir%\Temp\LTSteps.mht")
        Dim importance As String = "Normal"
        For Each level As ToolStripMenuItem In frm.btnImportance.DropDownItems
            If level.Checked Then importance = level.Text
        Next
        Try
            RLTSVC.MessageFromTray(ConsoleNumber, CMD.TICKET_SUBMIT, New String() {frm.txtSubject.Text, frm.Reporttext.Text, frm.txtEmail.Text, frm.txtCC.Text, importance, attachment})
        Catch ex As Exception
            LogError.LogEvent("Ticket " & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a message file (see README) into a _Message.
    ''' </summary>
    Public Function getMessage(ByVal path As String) As _Message
        Dim doc As New XmlDocument
        doc.Load(path)
        Dim node As XmlElement = doc("Message")
        Dim msg As New _Message With {.MessageID = CInt(Field(node, "ID")), .From = Field(node, "From"), .Subject = Field(node, "Subject"), .Body = Field(node, "Body")}
        For Each q As XmlElement In node.GetElementsByTagName("Question")
            msg.Questions.Add(New _Question With {.QuestionID = CInt(Field(q, "ID")), .QuestionType = CInt(Field(q, "Type")), .Text = Field(q, "Text"),
                                                  .Choices = Field(q, "Choices").Split("|"c), .Answer = Field(q, "Answer")})
        Next
        Return msg
    End Function

    Private Function Field(ByVal parent As XmlElement, ByVal name As String) As String
        If parent(name) Is Nothing Then Return ""
        Return HttpUtility.UrlDecode(parent(name).InnerText)
    End Function
End Module
