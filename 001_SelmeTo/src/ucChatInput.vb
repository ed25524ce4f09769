''' <summary>
''' Where the user writes a chat line: Enter or Send raises SendMessage with the line as rich text.
''' With AutoEmoticons on, typed smileys such as :) and :( are shown as emoticons.
''' </summary>
Public Class ucChatInput
    Inherits UserControl
    Public Event SendMessage(ByVal value As Object)
    Public Property AutoEmoticons() As Boolean
    Private WithEvents txtInput As New RichTextBox With {.Dock = DockStyle.Fill}
    Private WithEvents btnSend As New Button With {.Text = "Send", .Dock = DockStyle.Right}
    Private ReadOnly Emoticons As New Dictionary(Of String, String) From {{":)", ChrW(&H263A)}, {":-)", ChrW(&H263A)}, {":(", ChrW(&H2639)}, {":-(", ChrW(&H2639)}}

    Public Sub New()
        Controls.Add(txtInput)
        Controls.Add(btnSend)
    End Sub

    Public Property RTF() As String
        Get
            Return txtInput.Rtf
        End Get
        Set(ByVal value As String)
            txtInput.Rtf = value
        End Set
    End Property

    Public Sub Clear()
        txtInput.Clear()
    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not e.Shift Then
            e.SuppressKeyPress = True
            btnSend.PerformClick()
        End If
    End Sub

    Private Sub txtInput_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtInput.TextChanged
        If Not AutoEmoticons Then Return
        For Each smiley As KeyValuePair(Of String, String) In Emoticons
            Dim at As Integer = txtInput.Text.IndexOf(smiley.Key)
            If at > -1 Then
                txtInput.Select(at, smiley.Key.Length)
                txtInput.SelectedText = smiley.Value
            End If
        Next
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSend.Click
        If txtInput.Text.Trim.Length > 0 Then RaiseEvent SendMessage(txtInput.Rtf)
    End Sub
End Class
