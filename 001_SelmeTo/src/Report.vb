' A dialog for filing a service ticket: on load it reads titles, labels and the email-verify flag
' from SystemSettings, fills the sender address, reads the To address from the machine registry
' and applies language text. The sender address is found through a fallback chain: the address
' saved for this user, Active Directory, the default messaging profile, the default Internet
' Account Manager account, and finally the login name. The Send button checks the fields and saves
' the address back under the per-user Tray key, so the next load takes the first branch. The tag
' on tbMain holds the attachment state that the screenshot button toggles.
Imports Microsoft.Win32
Public Class Report : Inherits System.Windows.Forms.Form
    Dim tTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Stays False unless the VerifyLookupEmail setting converts with CBool; it decides both the
    ''' email tooltip and the address check in btnSend_Click.
    ''' </summary>
    Dim EmailVerify As Boolean = False

    Private Sub Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = MainIcon
        Catch
        End Try


        Try
            Me.Text = SystemSettings(ServiceSettings.ServiceTicketTitle).ToString

        Catch
        End Try


        ' Colons in the current date-time string become dots, so a time part such as 14:05:09
        ' shows as 14.05.09.
        Me.lblDate.Text = CStr(Now).Replace(":", ".")

        tTip = New ToolTip()
        Try
            ' A missing setting or a value CBool cannot parse throws, and the empty Catch leaves
            ' verification off.
            EmailVerify = CBool(SystemSettings(ServiceSettings.VerifyLookupEmail).ToString)
        Catch

        End Try
        Try
            Me.lblFromLabel.Text = SystemSettings(ServiceSettings.TicketFromName).ToString
        Catch

        End Try
        Try
            Me.lblSubjectLabel.Text = SystemSettings(ServiceSettings.TicketSubjectName).ToString
        Catch

        End Try
        With Me
            tTip.SetToolTip(Me.txtCC, "Carbon Copy" & vbCrLf & "Put anyone whom you'd like to receive copies of all correspondences about this incident. Separate multiple addresses with a semi-colon (;).")
            If EmailVerify Then
                tTip.SetToolTip(Me.txtEmail, "Email Address" & vbCrLf & "Your Email Address or the address of the person whom you would like to receive the responses.")
            End If
            tTip.SetToolTip(Me.txtSubject, "Ticket Subject" & vbCrLf & "A quick description of the problem.")
            tTip.SetToolTip(Me.Reporttext, "Ticket Body" & vbCrLf & "Fully describe your problem here," & vbCrLf & "Copy and paste error messages and provide as much information as possible.")

        End With
        Dim regKey As RegistryKey
        ' CreateSubKey opens the per-user Tray key, or creates it if it is missing, so regKey is
        ' set before GetValue is called.
        regKey = Registry.CurrentUser.CreateSubKey(EvvaLinSvcBaseRegKey & "Tray")
        Try
            ' A non-empty saved value means Send was used before; it wins over every lookup below.
            If (regKey.GetValue("Email", "").ToString() <> "") Then
                ' GET the email address out of the registry for this user if not the first time.
                Me.txtEmail.Text = regKey.GetValue("Email", "").ToString()
            Else
                Dim adAddress As String = GetEmailFromActDir(SystemInformation.UserName)
                If (adAddress.Length > 0) Then
                    Me.txtEmail.Text = adAddress
                Else
                    ' The messaging-profile address is used only if it contains an "@"; otherwise
                    ' the Internet Account Manager address replaces it, even when that one is
                    ' empty.
                    Me.txtEmail.Text = Me.GetDefaultOutlookAddress()
                    If Me.txtEmail.Text.IndexOf("@") = -1 Then
                        Me.txtEmail.Text = Me.GetDefaultEmailAddress()
                    End If
                End If
            End If
            regKey.Close()
        Catch ex As Exception
            LogError.LogEvent(ex.Message, False)
        End Try

        ' GET the email TO address from the server.
        regKey = Registry.LocalMachine.OpenSubKey(EvvaLinSvcBaseRegKey & "Tray")
        If (Not regKey Is Nothing) Then
            ' "1111" is only a marker for a missing value here, so lblTo keeps its designer text
            ' unless the machine key has TOADDRESS.
            Dim strTemp As String = regKey.GetValue("TOADDRESS", "1111").ToString()
            If strTemp <> "1111" Then
                Me.lblTo.Text = regKey.GetValue("TOADDRESS", "").ToString()
            End If
            regKey.Close()
        End If
        Try
            ' Last fallback: an empty box or one under two trimmed characters, such as "a", gets
            ' the login name.
            If Me.txtEmail.Text = "" OrElse Me.txtEmail.Text.Trim.Length < 2 Then Me.txtEmail.Text = SystemInformation.UserName
        Catch
        End Try
        ' When this steps file exists, tag 2 makes btnScreenShot_Click exit at once, so the
        ' caption stays "Steps Attached".
        If System.IO.File.Exists(ExpandEnvironment("%windir%\Temp\LTSteps.mht")) Then
            Me.btnScreenShot.Text = "Steps Attached"
            Me.tbMain.Tag = 2
        End If
        Try
            languageObject.SmartReplaceAllObjectTextRecursively(Me, True, True, True, True, True, True, True)
            ' The same recursive text replacement runs again whenever the culture changes, so the
            ' open form follows the new language.
            AddHandler languageObject.CultureInfoChanged, Sub() languageObject.SmartReplaceAllObjectTextRecursively(Me, True, True, True, True, True, True, True)
        Catch

        End Try


    End Sub
    ''' <summary>
    ''' Returns the account's first mail value. It returns "" for no match, for more than one match,
    ''' for an account with no mail attribute, or for any exception.
    ''' </summary>
    Function GetEmailFromActDir(ByVal strUserName As String) As String
        GetEmailFromActDir = ""

        Try
            'Bind to the rootDSE to retrieve the defaultNamingContext property.
            'The defaultNamingContext property contains the distinguished name of the domain to search.
            Dim rootDSE As New System.DirectoryServices.DirectoryEntry("LDAP://rootDSE")
            ' rootDSE names the current domain, so the search runs against it without a hard-coded
            ' domain name.
            Dim defaultNamingContext As String = rootDSE.Properties("defaultNamingContext").Value.ToString()

            'Create a DirectoryEntry object and specify the defaultNamingContext on the LDAP server.
            Dim dirEntry As New System.DirectoryServices.DirectoryEntry("LDAP://" + defaultNamingContext)

            'Create a DirectorySearcher object to find the user entry with the given account name.
            Dim dirSearch As New System.DirectoryServices.DirectorySearcher(dirEntry)

            Dim safeUserName As String = strUserName
            If safeUserName IsNot Nothing Then
                ' Backslash is escaped first; otherwise the backslashes added by the later escapes
                ' would be escaped again. For example, "a*b" becomes "a\2ab".
                safeUserName = safeUserName.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
            End If
            dirSearch.Filter = "(&(objectClass=user)(samaccountname=" + safeUserName + "))"

            Dim searchResults As System.DirectoryServices.SearchResultCollection = dirSearch.FindAll
            Dim sr As System.DirectoryServices.SearchResult
            Dim resultProps As System.DirectoryServices.ResultPropertyCollection
            Dim propVals As System.DirectoryServices.ResultPropertyValueCollection

            ' Only a single match yields an address, so a name that matches two accounts gives ""
            ' rather than a guess.
            Select Case searchResults.Count
                Case 0
                    GetEmailFromActDir = ""
                Case Is > 1
                    GetEmailFromActDir = ""
                Case 1
                    sr = searchResults(0)
                    resultProps = sr.Properties
                    ' If the account has several mail values, only the first is returned.
                    propVals = resultProps.Item("mail")
                    If propVals.Count > 0 Then GetEmailFromActDir = propVals(0).ToString
            End Select
            rootDSE.Dispose()
            dirEntry.Dispose()
            dirSearch.Dispose()
            searchResults.Dispose()

            sr = Nothing
            resultProps = Nothing
            propVals = Nothing
        Catch ex As Exception
            GetEmailFromActDir = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the name of the default mail account from the per-user Internet Account Manager key,
    ''' or "" when the key or the value is missing.
    ''' </summary>
    Private Function GetDefaultAccount() As String
        Dim MailAcct As String = ""
        Dim regkey As RegistryKey
        Dim rPath As String = "Software\Microsoft\Internet Account Manager"

        regkey = Registry.CurrentUser.OpenSubKey(rPath)

        If Not regkey Is Nothing Then
            MailAcct = regkey.GetValue("Default Mail Account", "").ToString()

            regkey.Close()
        End If

        Return MailAcct
    End Function
    ''' <summary>
    ''' Returns the name of the default messaging profile for the current user, or "" when the key
    ''' or the value is missing.
    ''' </summary>
    Private Function GetDefaultProfile() As String
        Dim MailProfile As String = ""
        Dim regkey As RegistryKey
        Dim rPath As String = "Software\Microsoft\Windows NT\CurrentVersion\Windows Messaging Subsystem\Profiles"

        regkey = Registry.CurrentUser.OpenSubKey(rPath)

        If Not regkey Is Nothing Then
            MailProfile = regkey.GetValue("DefaultProfile", "").ToString()

            regkey.Close()
        End If

        Return MailProfile
    End Function

    ''' <summary>
    ''' Looks up the default account's subkey and returns the first non-empty value in this order:
    ''' SMTP address, SMTP reply-to, POP3 address, POP3 reply-to. It returns "" if there is no
    ''' default account, no subkey or no value.
    ''' </summary>
    Private Function GetDefaultEmailAddress() As String
        Dim SMTPEmail As String = ""
        Dim regkey As RegistryKey
        Dim rPath As String = "Software\Microsoft\Internet Account Manager"
        Dim AcctName As String

        AcctName = GetDefaultAccount()

        GetDefaultEmailAddress = ""

        If Len(AcctName) > 0 Then
            regkey = Registry.CurrentUser.OpenSubKey(rPath & "\Accounts\" & AcctName)

            If Not regkey Is Nothing Then
                'get SMTPEmail
                SMTPEmail = regkey.GetValue("SMTP Email Address", "").ToString()

                'Check SMTPEmail
                If Len(SMTPEmail) > 0 Then
                    GetDefaultEmailAddress = SMTPEmail
                Else
                    'No SMTPEmail -- Check for SMTPReplyToEmail
                    SMTPEmail = regkey.GetValue("SMTP Reply To Email Address", "").ToString()

                    If Len(SMTPEmail) > 0 Then
                        GetDefaultEmailAddress = SMTPEmail
                    Else
                        'No SMTPreplyto -- check pop3 email
                        SMTPEmail = regkey.GetValue("POP3 Email Address", "").ToString()

                        If Len(SMTPEmail) > 0 Then
                            GetDefaultEmailAddress = SMTPEmail
                        Else
                            'No pop3 email -- Check for pop3 reply to 
                            SMTPEmail = regkey.GetValue("POP3 Reply To Email Address", "").ToString()

                            If Len(SMTPEmail) > 0 Then
                                GetDefaultEmailAddress = SMTPEmail
                            End If
                        End If
                    End If
                End If
                regkey.Close()
            End If
        End If
    End Function
    Private Function GetDefaultOutlookAddress() As String
        Dim SMTPEmail As String = ""
        Dim regkey As RegistryKey
        Dim rPath As String = "Software\Microsoft\Windows NT\CurrentVersion\Windows Messaging Subsystem\Profiles"
        Dim AcctName, ProfileName As String
        Dim subkey As RegistryKey
        Dim sKey As String
        Dim bkey As Object
        AcctName = ""
        ProfileName = GetDefaultProfile()
        GetDefaultOutlookAddress = ""
        If Len(ProfileName) > 0 Then
            ' Each subkey under this fixed key of the profile is scanned for a binary "Email"
            ' value.
            regkey = Registry.CurrentUser.OpenSubKey(rPath & "\" & ProfileName & "\9375CFF0413111d3B88A00104B2A6676")
            If Not regkey Is Nothing Then
                For Each sKey In regkey.GetSubKeyNames
                    subkey = regkey.OpenSubKey(sKey)
                    If Not subkey Is Nothing Then
                        bkey = subkey.GetValue("Email")
                        If TypeOf bkey Is Byte() Then
                            ' The bytes are decoded as UTF-16, and each binary value found
                            ' overwrites the previous result.
                            GetDefaultOutlookAddress = System.Text.Encoding.Unicode.GetString(CType(bkey, Byte()))
                        End If
                    End If
                    subkey.Close()
                    ' The scan stops at the first value whose "@" is at index 2 or later, such as
                    ' "ab@x"; "a@x" has its "@" at index 1 and lets the loop go on. If nothing
                    ' matches, the last decoded value is returned.
                    If GetDefaultOutlookAddress.IndexOf("@") > 1 Then
                        Exit For
                    End If
                Next
                regkey.Close()
            End If
        End If
    End Function
    ''' <summary>
    ''' Setting DialogResult closes the modal form; every path that fails a check leaves it unset,
    ''' so the form stays open.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If Me.txtSubject.Text.Length <= 0 Then
            MsgBox("Please enter a subject for this Service Ticket.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Subject Needed.")
        Else
            If EmailVerify Then
                ' Only the presence of an "@" and a "." anywhere is checked, so "user@host" is
                ' rejected but "a.b@c" passes.
                If Me.txtEmail.Text.IndexOf("@") = -1 Or Me.txtEmail.Text.IndexOf(".") = -1 Then
                    MsgBox("Please enter a valid email address.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Email Address Needed.")
                Else
                    Dim regKey As RegistryKey
                    ' The address is stored per user so Report_Load can prefill it next time.
                    regKey = Registry.CurrentUser.CreateSubKey(EvvaLinSvcBaseRegKey & "Tray")
                    If Not regKey Is Nothing Then
                        regKey.SetValue("Email", Me.txtEmail.Text)
                        regKey.Close()
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Else
                ' Without verification, any text, even the login name filled in on load, is saved
                ' and accepted.
                Dim regKey As RegistryKey
                regKey = Registry.CurrentUser.CreateSubKey(EvvaLinSvcBaseRegKey & "Tray")
                If Not regKey Is Nothing Then
                    regKey.SetValue("Email", Me.txtEmail.Text)
                    regKey.Close()
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnScreenShot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScreenShot.Click
        ' Tag 2 means the steps file was found on load; the button then does nothing.
        If Me.tbMain.Tag.ToString = "2" Then Exit Sub
        If Me.tbMain.Tag.ToString <> "1" Then 'Screen Not Captured yet
            ' The form is minimized, and pending events are processed with a one-second pause in
            ' between, so the dialog is off screen when the capture is taken.
            Me.WindowState = FormWindowState.Minimized
            Application.DoEvents()
            System.Threading.Thread.Sleep(1000)
            Application.DoEvents()
            CaptureScreen(CStr(ConsoleNumber))
            Application.DoEvents()
            Try
                ' Send failures are ignored, so the button still switches to the captured state.
                RLTSVC.SendScreenShot("0-" & ConsoleNumber)
            Catch
            End Try
            Me.WindowState = FormWindowState.Normal
            Me.tbMain.Tag = 1
            Me.btnScreenShot.Text = "Remove Screenshot"
        Else 'Screen is already captured
            ' Only the tag and the caption are reset here; the next click captures and sends
            ' again.
            Me.tbMain.Tag = 0
            Me.btnScreenShot.Text = "Attach Screenshot"
        End If


    End Sub
    ''' <summary>
    ''' One handler serves all four importance items and makes them act like a radio group: all are
    ''' unchecked, then the clicked one is checked and its icon is shown on btnImportance.
    ''' </summary>
    Private Sub LowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowToolStripMenuItem.Click, HighToolStripMenuItem.Click, NormalToolStripMenuItem.Click, EmergencyToolStripMenuItem.Click
        Me.LowToolStripMenuItem.Checked = False
        Me.HighToolStripMenuItem.Checked = False
        Me.NormalToolStripMenuItem.Checked = False
        Me.EmergencyToolStripMenuItem.Checked = False
        DirectCast(sender, ToolStripMenuItem).Checked = True
        Select Case DirectCast(sender, ToolStripMenuItem).Name
            Case "LowToolStripMenuItem"
                Me.btnImportance.Image = My.Resources.Importance_Low_16x16
            Case "NormalToolStripMenuItem"
                Me.btnImportance.Image = My.Resources.Importance_Normal_16x16
            Case "HighToolStripMenuItem"
                Me.btnImportance.Image = My.Resources.Importance_High_16x16
            Case "EmergencyToolStripMenuItem"
                Me.btnImportance.Image = My.Resources.Importance_Emergency_16x16
            Case Else
                ' Any other sender name falls back to the normal icon.
                Me.btnImportance.Image = My.Resources.Importance_Normal_16x16
        End Select
    End Sub

End Class
