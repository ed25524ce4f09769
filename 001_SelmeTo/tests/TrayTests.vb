Imports System.IO
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports LTSVC.Common
Imports Microsoft.Win32
Imports SelmeTo

''' <summary>
''' The tray client's jobs, in order, through its own start: the service stand-in runs in this
''' process behind a real remoting channel, and Console.Out keeps what it prints.
''' </summary>
Module TrayTests
    Private ReadOnly Printed As New StringWriter
    Private ReadOnly Mail As String = Path.Combine(Environment.GetEnvironmentVariable("ALLUSERSPROFILE"), "EvvaLin")
    Private ReadOnly Log As String = Path.Combine(Application.StartupPath, "SelmeTo.log")

    Private Function Find(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(child)
            found.AddRange(Find(Of T)(child))
        Next
        Return found
    End Function

    Private Sub Menu(ByVal name As String)
        DoCustomCommand(New ToolStripMenuItem(name, Nothing, Nothing, name), EventArgs.Empty)
        Application.DoEvents()
    End Sub

    Private Sub Drop(ByVal folder As String, ByVal name As String, ByVal xml As String)
        Directory.CreateDirectory(Path.Combine(Mail, folder))
        File.WriteAllText(Path.Combine(Mail, folder, name), xml)
    End Sub

    Public Sub StartLoadsSettingsPluginsAndMenu()
        Console.SetOut(Printed)
        Dim port As Integer = FreePort()
        ChannelServices.RegisterChannel(New TcpServerChannel("server", port), False)
        RemotingServices.Marshal(New TrayService, "TrayService")
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\EvvaLin\Service\Settings")
            key.SetValue("ShowCustom", "1")
            key.SetValue("CustomURL", "Help|help.html")
            key.SetValue("NoExit", "1")
            key.SetValue("ShowTicket", "0")
        End Using
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\EvvaLin\Service")
            key.SetValue("TrayPort", port)
        End Using
        Dim plugins As String = Path.Combine(Application.StartupPath, "Plugins")
        Directory.CreateDirectory(plugins)
        File.Copy(Path.Combine(Application.StartupPath, "..\..\..\TestPlugin\bin\Debug\net48\TestPlugin.dll".Replace("\", Path.DirectorySeparatorChar)), Path.Combine(plugins, "TestPlugin.dll"), True)
        File.WriteAllText(Path.Combine(plugins, "NotAPlugin.dll"), "no assembly")
        If File.Exists(Log) Then File.Delete(Log)

        StartTray()
        ' The machine's registry is left as it was found.
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\EvvaLin\Service", True)
            key.DeleteValue("TrayPort")
            For Each name As String In {"ShowCustom", "CustomURL", "NoExit", "ShowTicket"}
                key.OpenSubKey("Settings", True).DeleteValue(name)
            Next
        End Using
        Check(CMENU = "Help" AndAlso CURL = "help.html", "ShowCustom's menu|url: " & CMENU & " " & CURL)
        Dim items As String = String.Join(",", From item As ToolStripItem In TrayIcon.ContextMenuStrip.Items Select item.Name)
        Check(items = "Messages and Tickets,Chat,Help", "the menu without Exit and New Service Ticket: " & items)
        Dim inbox As New frmInbox
        inbox.Show()
        items = String.Join(",", From item As ToolStripItem In inbox.cmsTickets.Items Select item.Name)
        inbox.Close()
        Check(items = "RefreshToolStripMenuItem,ToolStripMenuItem2,UpdateStatusToolStripMenuItem", "the tickets menu keeps Delete: " & items)
        Check(Printed.ToString.Contains("command 4242: initialised for " & SystemInformation.UserName), "the plug-in reached the service on " & TrayPort & ": " & Printed.ToString)
    End Sub

    Public Sub PluginIsDecommissionedAndANonPluginIsSkipped()
        Check(TrayPlugins.TrayPlugin.Count = 1, "one plug-in loaded")
        TrayPlugins.DecommissionPlugins()
        Check(Printed.ToString.Contains("command 4242: decommissioned"), "decommissioned")
        Check(File.ReadAllText(Log).Contains("Plugin Loading Error"), "the file that is no plug-in is logged")
    End Sub

    Public Sub NovncRoundTrips()
        NOVNC = True
        SaveSettings()
        NOVNC = False
        LoadSettings()
        Check(NOVNC, "NOVNC saved True loads True")
        NOVNC = False
        SaveSettings()
        LoadSettings()
        Check(Not NOVNC, "NOVNC saved False loads False")
    End Sub

    Public Sub TranslationFileChangesFormTexts()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "Language.de-DE.txt"), {"Chat=Unterhaltung", "Options=Optionen"})
        languageObject.Culture = New Globalization.CultureInfo("de-DE")
        Menu("Chat")
        Check(frmChatWindow.Text = "Unterhaltung" AndAlso frmChatWindow.btnOptions.Text = "Optionen", "translated: " & frmChatWindow.Text)
        Check(frmChatWindow.mnuAutoEmoticons.Text = "Auto-Emoticons", "a text with no entry stays")
        languageObject.Culture = Globalization.CultureInfo.InvariantCulture
    End Sub

    Public Sub ChatSendAppendsTheLineAndClearsTheInput()
        frmChatWindow.mnuTimestamps.PerformClick()
        Dim input As RichTextBox = Find(Of RichTextBox)(frmChatWindow.UctxtInput)(0)
        input.Text = "hello there"
        Find(Of Button)(frmChatWindow.UctxtInput)(0).PerformClick()
        Dim line As String = frmChatWindow.txtTechTalk.Text
        Check(line.Contains("[" & Now.ToShortTimeString & "] <" & SystemInformation.UserName & "> ") AndAlso line.Contains("hello there"), "the conversation shows the line: " & line)
        Check(input.Text = "", "the input is cleared")
        Check(Printed.ToString.Contains("Chat from " & SystemInformation.UserName), "the service got the chat")
        frmChatWindow.Close()
    End Sub

    Public Sub TicketFromTheDialogReachesTheService()
        Directory.CreateDirectory(Path.Combine(Environment.GetEnvironmentVariable("windir"), "Temp"))
        File.WriteAllText(Path.Combine(Environment.GetEnvironmentVariable("windir"), "Temp", "LTSteps.mht"), "steps")
        Dim fill As New Timer With {.Interval = 500}
        AddHandler fill.Tick, Sub()
                                  For Each frm As Form In Application.OpenForms
                                      If TypeOf frm Is Report Then
                                          fill.Stop()
                                          Dim dialog As Report = frm
                                          dialog.txtEmail.Text = "user@example.org"
                                          dialog.txtSubject.Text = "Printer jams"
                                          dialog.Reporttext.Text = "On every page"
                                          dialog.HighToolStripMenuItem.PerformClick()
                                          dialog.btnSend.PerformClick()
                                          Exit For
                                      End If
                                  Next
                              End Sub
        fill.Start()
        Menu("New Service Ticket")
        Dim ticket As String = File.ReadAllText(Path.Combine(Mail, "Tickets", "1.xml"))
        Check(ticket.Contains("<Subject>Printer+jams</Subject>") AndAlso ticket.Contains("<From>user%40example.org</From>") AndAlso
              ticket.Contains("<Body>On+every+page</Body>") AndAlso ticket.Contains("<Importance>High</Importance>"), ticket)
        Check(File.ReadAllText(Path.Combine(Mail, "Tickets", "1", "LTSteps.mht")) = "steps", "the steps file is attached")
        Check(Not File.Exists(Path.Combine(Environment.GetEnvironmentVariable("windir"), "Temp", "LTSteps.mht")), "the service took the steps")
    End Sub

    Public Sub GetMessageReadsQuestionsOfTwoTypes()
        Drop("Inbox", "7.xml", "<Message><ID>7</ID><From>Tech</From><Received>132000000000000000</Received><Subject>Survey</Subject><Body>Two+questions</Body>" &
             "<Question><ID>1</ID><Type>0</Type><Text>Your+name%3F</Text></Question><Question><ID>2</ID><Type>1</Type><Text>Happy%3F</Text><Choices>Yes|No</Choices></Question></Message>")
        Dim msg As _Message = getMessage(Path.Combine(Mail, "Inbox", "7.xml"))
        Check(msg.MessageID = 7 AndAlso msg.From = "Tech" AndAlso msg.Body = "Two questions" AndAlso msg.Questions.Count = 2, "the message")
        Check(msg.Questions(0).QuestionType = 0 AndAlso msg.Questions(0).Text = "Your name?" AndAlso msg.Questions(0).Answer = "", "the text question")
        Check(msg.Questions(1).QuestionID = 2 AndAlso msg.Questions(1).QuestionType = 1 AndAlso String.Join(",", msg.Questions(1).Choices) = "Yes,No", "the choice question")
    End Sub

    Public Sub AnsweredMessageIsRespondedAndLeavesTheInbox()
        Menu("Messages and Tickets")
        Dim shown As ucMessage = frmMSG.pnlMessage.Controls(0)
        Dim respond As Button = Find(Of Button)(shown).Single(Function(b) b.Text = "Respond")
        Check(Not respond.Enabled AndAlso Not frmMSG.btnDeleteMessage.Enabled, "Respond waits for the answers, and questions may not be deleted")
        Find(Of TextBox)(shown)(0).Text = "Ann"
        Check(Not respond.Enabled, "one answer is not all")
        Find(Of RadioButton)(shown).Single(Function(r) r.Text = "No").Checked = True
        Check(respond.Enabled, "all answered enables Respond")
        respond.PerformClick()
        Dim response As String = File.ReadAllText(Path.Combine(Mail, "Responses", "7.xml"))
        Check(Not File.Exists(Path.Combine(Mail, "Inbox", "7.xml")) AndAlso response.Contains("<Answer>Ann</Answer>") AndAlso response.Contains("<Answer>No</Answer>"), response)
        frmMSG.treeFolders.SelectedNode = frmMSG.treeFolders.Nodes(0).Nodes(1)
        Dim answered As ucMessage = frmMSG.pnlMessage.Controls(0)
        Check(Find(Of TextBox)(answered)(0).Text = "Ann" AndAlso Not Find(Of TextBox)(answered)(0).Enabled, "a response shows its answers read-only")
    End Sub

    Public Sub DeletedMessageLeavesTheInbox()
        Drop("Inbox", "8.xml", "<Message><ID>8</ID><From>Tech</From><Received>132000000000000000</Received><Subject>Notice</Subject><Body>Read+me</Body></Message>")
        frmMSG.treeFolders.SelectedNode = frmMSG.treeFolders.Nodes(0).Nodes(0)
        frmMSG.UpdateInbox()
        Check(frmMSG.lstMessages.Items.Count = 1 AndAlso frmMSG.btnDeleteMessage.Enabled, "the message is listed and may be deleted")
        frmMSG.btnDeleteMessage.PerformClick()
        Check(Not File.Exists(Path.Combine(Mail, "Inbox", "8.xml")) AndAlso frmMSG.lstMessages.Items.Count = 0, "the message is gone")
    End Sub

    Public Sub CommentOnATicketUpdatesItsColumns()
        frmMSG.treeFolders.SelectedNode = frmMSG.treeFolders.Nodes(0).Nodes(2)
        Dim ticketFile As String = Path.Combine(Mail, "Tickets", "1.xml")
        File.WriteAllText(ticketFile, File.ReadAllText(ticketFile).Replace("<Status>New</Status>", "<Status>In Progress</Status>").Replace("Printer+jams", "Printer+fixed"))
        Dim ticket As ucServiceTicket = frmMSG.pnlTicket.Controls(0)
        Find(Of TextBox)(ticket).Last().Text = "Thanks"
        Find(Of Button)(ticket)(0).PerformClick()
        Dim row As ListViewItem = frmMSG.lstMessages.Items(0)
        Check(row.SubItems(3).Text = "In Progress" AndAlso row.SubItems(2).Text = "Printer fixed", "the columns: " & row.SubItems(3).Text & " " & row.SubItems(2).Text)
        Dim body As String = Find(Of TextBox)(frmMSG.pnlTicket.Controls(0))(0).Text
        Check(body.StartsWith("On every page") AndAlso body.Contains("--- " & SystemInformation.UserName & ", ") AndAlso body.EndsWith("Thanks"), "the pane shows the comment: " & body)
        File.Delete(ticketFile)
        frmMSG.btnUpdateStatus.PerformClick()
        Check(row.SubItems(3).Text = "In Progress" AndAlso frmMSG.lstMessages.Items.Count = 1, "a ticket the service no longer has changes nothing")
    End Sub

    Public Sub TicketsMenuNewServiceTicketOpensTheDialog()
        Dim shown As String = Nothing
        Dim cancel As New Timer With {.Interval = 500}
        AddHandler cancel.Tick, Sub()
                                    For Each frm As Form In Application.OpenForms
                                        If TypeOf frm Is Report Then
                                            cancel.Stop()
                                            shown = DirectCast(frm, Report).btnScreenShot.Text
                                            DirectCast(frm, Report).btnCancel.PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        cancel.Start()
        frmMSG.NewTicketToolStripMenuItem.PerformClick()
        Check(shown = "Attach Screenshot", "the dialog opened without the sent steps: " & shown)
    End Sub
End Module
