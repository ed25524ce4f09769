' Lists messages and service tickets read from XML files in three folders under the all-users
' profile and shows the chosen one in a detail panel. Picking a tree node fills the list through
' GatherFiles. Each row keeps its file path in its Tag and the item ID in the Tag of its second
' column. lstMessages_MouseUp builds the detail control from that row, and the ticket and delete
' commands send the same values through RLTSVC.MessageFromTray. Most actions then call
' treeFolders_AfterSelect to reload the list, so that method is the single refresh path.
Imports System.Xml
Imports LTSVC.Common
Imports System.Windows.Forms
Imports System.Web
Public Class frmInbox

    ''' <summary>
    ''' The outer Try swallows every error, so a failure in one step silently skips all the steps
    ''' after it.
    ''' </summary>
    Private Sub frmInbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = MainIcon
            treeFolders.ExpandAll()
            ' CInt throws on a non-numeric setting, which skips the rest of Load. The removal is
            ' by position, so it depends on the fourth entry of cmsTickets being the one to hide.
            If CInt(Settings.SystemSettings(PARAMETER.USERSUBMITALLOWED)) <> 1 Then
                cmsTickets.Items.RemoveAt(3)
            End If
            ' Setting SelectedNode raises AfterSelect, which fills lstMessages, so the count check
            ' below already sees the Inbox contents.
            treeFolders.SelectedNode = treeFolders.Nodes(0).Nodes(0) '*** Start with Inbox
            If lstMessages.Items.Count = 0 Then
                ' An empty Inbox makes the form open on the third child node instead.
                treeFolders.SelectedNode = treeFolders.Nodes(0).Nodes(2) '*** Start with Service Tickets
            End If
            Try
                languageObject.SmartReplaceAllObjectTextRecursively(Me, True, True, True, True, True, True, True)
                ' This is paired with the RemoveHandler in FormClosing. Because it comes after the
                ' text replacement, a failed replacement leaves the handler unattached.
                AddHandler languageObject.CultureInfoChanged, AddressOf Me.LanguageObject_CultureInfoChanged
            Catch
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmInbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmMSG = Nothing
        ' The event holds a reference to this form, so without this removal the language object
        ' would keep calling into a closed form.
        RemoveHandler languageObject.CultureInfoChanged, AddressOf Me.LanguageObject_CultureInfoChanged
    End Sub

#Region "Folder Selection"
    Private Sub Splitter1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.MouseEnter
        DirectCast(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub Splitter1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Splitter1.MouseLeave
        DirectCast(sender, Splitter).BackColor = SystemColors.Control
    End Sub


    ''' <summary>
    ''' The folder is picked by node text, so renaming a tree node breaks this mapping. sender and e
    ''' are never read, which lets refresh callers pass Nothing.
    ''' </summary>
    Private Sub treeFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeFolders.AfterSelect
        Select Case treeFolders.SelectedNode.Text
            Case "Inbox"
                ' The second argument is the status shown for files that have no Status element.
                GatherFiles("%ALLUSERSPROFILE%\" & MainRegkey & "\Inbox", "Pending")
                lstMessages.ContextMenuStrip = cmsMsg
                btnDeleteMessage.Visible = True
                btnNewTicket.Visible = False
                btnUpdateStatus.Visible = False
            Case "Responses"
                GatherFiles("%ALLUSERSPROFILE%\" & MainRegkey & "\Responses", "Answered")
                lstMessages.ContextMenuStrip = cmsMsg
                btnDeleteMessage.Visible = True
                btnNewTicket.Visible = False
                btnUpdateStatus.Visible = False
            Case "Service Tickets"
                GatherFiles("%ALLUSERSPROFILE%\" & MainRegkey & "\Tickets", "")
                lstMessages.ContextMenuStrip = cmsTickets
                btnDeleteMessage.Visible = False
                btnNewTicket.Visible = True
                btnUpdateStatus.Visible = True
        End Select
        ' GatherFiles clears the list and with it the selection, so a non-empty list always ends
        ' up with its first row selected here.
        If lstMessages.Items.Count > 0 AndAlso lstMessages.SelectedItems.Count = 0 Then lstMessages.Items(0).Selected = True
        ' This simulates a left click to build the detail panel. With an empty list it takes the
        ' branch that disables the delete button.
        lstMessages_MouseUp(Nothing, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub
#End Region

#Region "Message or Ticket Selection"
    ''' <summary>
    ''' Each file becomes one row with the columns From, Received, Subject and Status. The row Tag
    ''' holds the file path, and the Received cell's Tag holds the ID.
    ''' </summary>
    Public Sub GatherFiles(ByVal MsgPath As String, ByVal StatusName As String)
        lstMessages.Items.Clear()
        lstMessages.BeginUpdate()
        Try
            ' A single document is reused, and each Load replaces its previous content.
            Dim xmlMsg As New XmlDocument
            ' One unreadable file or missing element ends that file's row there, and the loop goes
            ' on with the next file. A missing folder ends the list, and EndUpdate still runs.
            For Each file As String In IO.Directory.GetFiles(SystemCmds.ExpandEnvironment(MsgPath))
                Try
                    xmlMsg.Load(file)
                    Dim messageNodes As XmlNodeList = xmlMsg.GetElementsByTagName("Message")
                    ' Only the first Message element is read. A file without one throws here and
                    ' is skipped by the inner Catch.
                    With lstMessages.Items.Add(HttpUtility.UrlDecode(messageNodes(0)("From").InnerText))
                        .Tag = file
                        ' Received holds a Windows file time (100-ns ticks since 1601 UTC) shown
                        ' in local time; for example 116444736000000000 is 1970-01-01 00:00 UTC.
                        ' The ID stored in this cell's Tag is what the update and delete commands
                        ' send.
                        .SubItems.Add(Date.FromFileTime(CLng(HttpUtility.UrlDecode(messageNodes(0).Item("Received").InnerText))).ToString).Tag = HttpUtility.UrlDecode(messageNodes(0).Item("ID").InnerText)
                        .SubItems.Add(HttpUtility.UrlDecode(messageNodes(0).Item("Subject").InnerText))
                        ' Unlike the other fields, Status is shown without URL-decoding.
                        If messageNodes(0).Item("Status") IsNot Nothing Then
                            .SubItems.Add(messageNodes(0).Item("Status").InnerText)
                        Else
                            .SubItems.Add(StatusName)
                        End If
                    End With
                    messageNodes = Nothing
                Catch
                End Try
            Next
            xmlMsg = Nothing
        Catch ex As Exception

        End Try
        lstMessages.EndUpdate()
    End Sub


    Private Sub lstMessages_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMessages.MouseDown
        ' In Inbox the enabled state is left for MouseUp, which bases it on the message's
        ' questions.
        If treeFolders.SelectedNode.Text <> "Inbox" Then
            cmsMsg.Items("DeleteToolStripMenuItem").Enabled = True
        End If
    End Sub

    Private Sub lstMessages_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMessages.MouseUp
        ' Only left clicks rebuild the panel, which is why the internal callers pass a synthetic
        ' left click.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Try
            If lstMessages.SelectedItems.Count > 0 Then
                Select Case treeFolders.SelectedNode.Text
                    Case "Inbox", "Responses"
                        pnlTicket.Visible = False
                        pnlMessage.Visible = True
                        pnlMessage.BringToFront()
                        ' Clear alone would not dispose the removed control, so the old control is
                        ' disposed first.
                        If pnlMessage.Controls.Count > 0 Then pnlMessage.Controls(0).Dispose()
                        pnlMessage.Controls.Clear()
                        Dim msg As New ucMessage
                        pnlMessage.Controls.Add(msg)
                        With msg
                            ' These handlers are attached to each newly built control. The
                            ' previous control and its handlers are dropped together when it is
                            ' disposed above.
                            AddHandler .QuestionAnswered, AddressOf Question_Answered
                            AddHandler .MessageFinished, AddressOf Message_Finished
                            .Dock = DockStyle.Fill
                            .Message = getMessage(lstMessages.SelectedItems(0).Tag.ToString)
                            If treeFolders.SelectedNode.Text = "Inbox" Then
                                ' An Inbox message that carries questions cannot be deleted, only
                                ' answered.
                                cmsMsg.Items("DeleteToolStripMenuItem").Enabled = .Message.Questions.Count <= 0
                                btnDeleteMessage.Enabled = .Message.Questions.Count <= 0
                                ' Responding stays disabled until every question has an answer.
                                ' Question_Answered re-checks this after each answer.
                                .AllowRespond(.AllQuestionsAnswered)
                            Else
                                cmsMsg.Items("DeleteToolStripMenuItem").Enabled = True
                                btnDeleteMessage.Enabled = True
                                ' Messages in Responses are read-only.
                                .AllowAnswers(False)
                            End If
                        End With
                        msg = Nothing
                    Case Else
                        If lstMessages.SelectedItems.Count = 0 Then Exit Select
                        pnlMessage.Visible = False
                        pnlTicket.Visible = True
                        pnlTicket.BringToFront()
                        If pnlTicket.Controls.Count > 0 Then pnlTicket.Controls(0).Dispose()
                        pnlTicket.Controls.Clear()
                        Dim xmlMsg As New XmlDocument
                        ' The file is reloaded from the row's path because the list holds neither
                        ' the body nor the numeric ticket ID.
                        xmlMsg.Load(lstMessages.SelectedItems(0).Tag.ToString)
                        ' A missing root Message element yields Nothing. The next access then
                        ' throws, and the Catch leaves the half-filled control in the panel.
                        Dim parent As XmlElement = xmlMsg("Message")
                        Dim ticket As New ucServiceTicket
                        pnlTicket.Controls.Add(ticket)
                        With ticket
                            .Dock = DockStyle.Fill
                            .BringToFront()
                            ' The ID is used without URL-decoding, and a non-numeric value throws
                            ' here.
                            .TicketID = CInt(parent.Item("ID").InnerText)
                            .Subject = HttpUtility.UrlDecode(parent.Item("Subject").InnerText)
                            .From = HttpUtility.UrlDecode(parent.Item("From").InnerText)
                            ' In local time, as in the list column.
                            .Received = Date.FromFileTime(CLng(HttpUtility.UrlDecode(parent.Item("Received").InnerText))).ToString
                            .Body = HttpUtility.UrlDecode(parent.Item("Body").InnerText)
                            AddHandler .CommentAdded, AddressOf ucServiceTicket_CommentAdded
                        End With
                        ticket = Nothing
                        parent = Nothing
                        xmlMsg = Nothing
                End Select
            Else
                btnDeleteMessage.Enabled = False
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Ticket Handling"
    ''' <summary>
    ''' Sends the ticket ID, an empty comment and the escaped user name; the reply has the form
    ''' status&lt;DIL&gt;subject. ucServiceTicket_CommentAdded uses the same command with a real
    ''' comment.
    ''' </summary>
    Private Sub UpdateStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateStatusToolStripMenuItem.Click, btnUpdateStatus.Click
        Try
            If lstMessages.SelectedItems.Count > 0 Then
                Dim args(2) As String
                args(0) = lstMessages.SelectedItems(0).SubItems(1).Tag.ToString
                args(1) = ""
                args(2) = Uri.EscapeDataString(Windows.Forms.SystemInformation.UserName)
                Dim result As String = RLTSVC.MessageFromTray(ConsoleNumber, CMD.TICKET_REQ_UPDATES, args).ToString
                If result = "ERROR" Or result Is Nothing Then Exit Sub
                ' CompareMethod.Text makes the delimiter match case-insensitively; for example
                ' "Open<DIL>Printer" splits into "Open" and "Printer".
                Dim statusAndSubject() As String = Split(result, "<DIL>", -1, CompareMethod.Text)
                ' An empty status part removes the row and skips the panel rebuild.
                If statusAndSubject(0) = String.Empty Then
                    lstMessages.SelectedItems(0).Remove()
                    Exit Sub
                End If
                ' Columns 3 and 2 are Status and Subject, as GatherFiles added them. A reply
                ' without the delimiter makes index 1 throw, and the error is logged below.
                lstMessages.SelectedItems(0).SubItems(3).Text = HttpUtility.UrlDecode(statusAndSubject(0))
                lstMessages.SelectedItems(0).SubItems(2).Text = HttpUtility.UrlDecode(statusAndSubject(1))
                statusAndSubject = Nothing
                ' Rebuilds the detail panel from the updated row.
                lstMessages_MouseUp(Nothing, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
            End If
        Catch ex As Exception
            LogError.LogEvent("Save XML " & ex.Message, False)
        End Try
    End Sub

    Private Sub btnDeleteMessage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteMessage.Click
        DeleteToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub btnNewTicket_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewTicket.Click
        ' DoCustomCommand knows this item's name as well as the context menu entry's, so the
        ' toolbar button takes the same path.
        Dim tool As New ToolStripMenuItem("New Service Ticket", Nothing, Nothing, "New Service Ticket")
        ' The item exists only to carry that name into DoCustomCommand and is discarded
        ' afterwards.
        DoCustomCommand(tool, e)
        tool = Nothing
    End Sub

    ''' <summary>
    ''' Reloads whichever folder is currently selected.
    ''' </summary>
    Private Sub Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click, btnRefresh.Click, ToolStripMenuItem1.Click
        treeFolders_AfterSelect(Nothing, Nothing)
    End Sub

    Private Sub NewTicketToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTicketToolStripMenuItem.Click
        DoCustomCommand(sender, e)
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click, ToolStripMenuItem2.Click
        Try
            If lstMessages.SelectedItems.Count > 0 Then
                For Each itm As ListViewItem In lstMessages.SelectedItems
                    ' In Inbox, "deleting" sends MSG_RESPONDED with slot 6 set to "1" and no
                    ' answers, where Message_Finished sends "0". Other folders send MSG_DELETE
                    ' with the file path.
                    If treeFolders.SelectedNode.Text = "Inbox" Then
                        Dim args(12) As String
                        args(0) = itm.SubItems(1).Tag.ToString
                        args(6) = "1"
                        args(7) = Uri.EscapeDataString(Windows.Forms.SystemInformation.UserName)
                        RLTSVC.MessageFromTray(ConsoleNumber, CMD.MSG_RESPONDED, args)
                    End If
                    If treeFolders.SelectedNode.Text <> "Inbox" Then
                        RLTSVC.MessageFromTray(ConsoleNumber, CMD.MSG_DELETE, itm.Tag.ToString)
                    End If
                Next
                ' Reloads the list once, after every selected item has been sent.
                treeFolders_AfterSelect(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets other code refresh the form. It reloads the selected folder, which is not necessarily
    ''' Inbox.
    ''' </summary>
    Friend Sub UpdateInbox()
        treeFolders_AfterSelect(Nothing, Nothing)
    End Sub

#End Region

#Region "Messages"
    Private Sub Question_Answered(ByVal sender As Object)
        If Not TypeOf sender Is _Question Then Exit Sub
        ' The respond button follows the current answer state of the displayed message.
        If TypeOf pnlMessage.Controls(0) Is ucMessage Then
            DirectCast(pnlMessage.Controls(0), ucMessage).AllowRespond(DirectCast(pnlMessage.Controls(0), ucMessage).AllQuestionsAnswered)
        End If
    End Sub

    Private Sub ucServiceTicket_CommentAdded(ByVal comment As String, ByVal ticketID As Integer)
        ' Empty comments and ticket ID 0 are ignored without contacting the service.
        If comment.Length = 0 Then Exit Sub
        If ticketID = 0 Then Exit Sub
        Try
            Dim args(2) As String
            args(0) = ticketID.ToString
            ' The comment is capped at 30000 characters before escaping, since escaping can make
            ' it up to three times longer.
            If comment.Length > 30000 Then comment = comment.Substring(0, 30000)
            args(1) = Uri.EscapeDataString(comment)
            args(2) = Uri.EscapeDataString(Windows.Forms.SystemInformation.UserName)
            Dim result As String = RLTSVC.MessageFromTray(ConsoleNumber, CMD.TICKET_REQ_UPDATES, args).ToString
            Dim statusAndSubject() As String
            statusAndSubject = Split(result, "<DIL>", -1, CompareMethod.Text)
            ' The reply updates the selected row, on the assumption that the ticket shown is the
            ' selected one.
            lstMessages.SelectedItems(0).SubItems(3).Text = HttpUtility.UrlDecode(statusAndSubject(0))
            lstMessages.SelectedItems(0).SubItems(2).Text = HttpUtility.UrlDecode(statusAndSubject(1))
            result = Nothing
            ' The panel is rebuilt, which replaces the control that raised this event.
            lstMessages_MouseUp(Nothing, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Message_Finished(ByVal sender As Object)
        If Not TypeOf sender Is _Message Then Exit Sub
        Dim msg As _Message = CType(sender, _Message)
        ' args layout: slot 0 is the message ID, slots 1–5 are answers, slot 6 is the delete flag,
        ' slot 7 is the user, and slots 8–12 are question IDs.
        Dim i As Integer = 0
        Dim args(12) As String
        args(i) = msg.MessageID.ToString
        For Each quest As _Question In msg.Questions
            i += 1
            args(i) = quest.Answer
            args(i + 7) = quest.QuestionID.ToString
            ' The loop stops at the fifth question (5 + 7 = 12), so later questions are not sent.
            ' With two questions, slots 1–2 and 8–9 are filled and the rest stay Nothing.
            If i + 7 = 12 Then Exit For
        Next
        ' Slots 6 and 7 are set after the loop, which with at most five questions never writes
        ' them.
        args(6) = "0"
        args(7) = Uri.EscapeDataString(Windows.Forms.SystemInformation.UserName)
        Dim result As String = ""
        Try
            result = RLTSVC.MessageFromTray(ConsoleNumber, CMD.MSG_RESPONDED, args).ToString
            If result = "ERROR" Or result Is Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

            result = Nothing
            i = Nothing
            msg = Nothing
        End Try
        ' Reached when the reply is not ERROR; an ERROR reply or a failed call leaves the message
        ' shown.
        pnlMessage.Controls.Clear()
    End Sub

#End Region

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

    End Sub


    Private Sub LanguageObject_CultureInfoChanged()
        ' Re-applies translated text to every control when the culture changes.
        languageObject.SmartReplaceAllObjectTextRecursively(Me, True, True, True, True, True, True, True)
    End Sub

End Class
