''' <summary>
''' Chat window that sends what the local user types to the remote side and echoes it into the
''' transcript. UctxtInput raises SendMessage, and the handler URL-encodes the user name and text
''' and passes them to ModMain.RLTSVC.MessageFromTray under code -2, the same code used for the
''' closing notice. Timestamp and emoticon preferences are loaded from and saved through
''' ModMain.RegTech. Load subscribes to culture changes for relocalization, and FormClosing removes
''' that subscription and clears the shared ModMain.frmChatWindow reference.
''' </summary>
Public Class frmChat
    ''' <summary>
    ''' Kept in step with the menu check, the stored setting and the input control each time it
    ''' changes.
    ''' </summary>
    Private m_AutoEmoticons As Boolean
    ''' <summary>
    ''' Only read when a message is sent, so toggling changes later lines and not earlier ones.
    ''' </summary>
    Private m_ShowTimestamps As Boolean

    Private Sub frmChat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim parms(1) As String
            parms(0) = System.Web.HttpUtility.UrlEncode(SystemInformation.UserName)
            parms(1) = System.Web.HttpUtility.UrlEncode("The Chat was closed by the Remote User, " & SystemInformation.UserName)
            ' Any failure in sending this notice is swallowed, so the form still closes.
            ModMain.RLTSVC.MessageFromTray(ModMain.ConsoleNumber, -2, parms)
            parms = Nothing
        Catch ex As Exception

        End Try
        ModMain.frmChatWindow = Nothing
        ' Unsubscribing keeps a closed form from being relocalized on later culture changes.
        RemoveHandler ModMain.languageObject.CultureInfoChanged, AddressOf LanguageObject_CultureInfoChanged
    End Sub

    Private Sub frmChat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try


            Me.Icon = ModMain.MainIcon
            Me.Text = Settings.SystemSettings(ServiceSettings.ChatTitle).ToString

            m_ShowTimestamps = CType(ModMain.RegTech.GetValue("ShowChatTimeStamps", False), System.Boolean)
            mnuTimestamps.Checked = m_ShowTimestamps

            m_AutoEmoticons = CType(ModMain.RegTech.GetValue("AutoEmoticons", True), System.Boolean)
            mnuAutoEmoticons.Checked = m_AutoEmoticons
            UctxtInput.AutoEmoticons = m_AutoEmoticons

            ' localize me
            Try
                ' If this fails, the inner Catch also skips the handler registration and focus
                ' steps.
                ModMain.languageObject.SmartReplaceAllObjectTextRecursively( _
                Me, True, True, True, True, True, True, True)

                AddHandler ModMain.languageObject.CultureInfoChanged, _
                AddressOf LanguageObject_CultureInfoChanged

                ' get focus
                UctxtInput.Focus()
                UctxtInput.Select()
            Catch
            End Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuAutoEmoticons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoEmoticons.Click
        m_AutoEmoticons = Not m_AutoEmoticons
        mnuAutoEmoticons.Checked = m_AutoEmoticons
        ModMain.RegTech.SetValue("AutoEmoticons", m_AutoEmoticons)
        UctxtInput.AutoEmoticons = m_AutoEmoticons

    End Sub

    Private Sub mnuTimestamps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTimestamps.Click
        m_ShowTimestamps = Not m_ShowTimestamps
        mnuTimestamps.Checked = m_ShowTimestamps
        ModMain.RegTech.SetValue("ShowChatTimeStamps", m_ShowTimestamps)

    End Sub

    Private Sub UctxtInput_SendMessage(ByVal value As Object) Handles UctxtInput.SendMessage
        Try

            Dim parms(1) As String
            parms(0) = System.Web.HttpUtility.UrlEncode(SystemInformation.UserName)
            parms(1) = System.Web.HttpUtility.UrlEncode(CType(value, System.String))
            ModMain.RLTSVC.MessageFromTray(ModMain.ConsoleNumber, -2, parms)

            If m_ShowTimestamps Then
                ' Produces a prefix like "[short time] <user name> " before the message text.
                txtTechTalk.AppendTextAsRtf("[" & Now.ToShortTimeString & "] <" & SystemInformation.UserName & "> ")

            Else
                txtTechTalk.AppendTextAsRtf("<" & SystemInformation.UserName & "> ")
            End If

            Try
                ' The transcript gets the raw text, while the remote side got the URL-encoded
                ' form.
                txtTechTalk.AppendRtf(CType(value, System.String))
            Catch
            End Try

            UctxtInput.Clear()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtTechTalk_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTechTalk.TextChanged
        '  autoscroll
        txtTechTalk.Select(Me.txtTechTalk.Text.Length + 1, 0)
        txtTechTalk.ScrollToCaret()
    End Sub

    Private Sub LanguageObject_CultureInfoChanged()
        ModMain.languageObject.SmartReplaceAllObjectTextRecursively( _
        Me, True, True, True, True, True, True, True)
    End Sub
End Class
