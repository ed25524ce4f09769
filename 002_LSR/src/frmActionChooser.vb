''' <summary>
''' Asks what to do with the recording. Action is "preview", "save", "email" or "exit".
''' </summary>
Public Class frmActionChooser
    Inherits Form
    Public Action As String = "exit"

    Public Sub New()
        Text = "Recorded Steps"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(340, 36)
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        For Each name As String In New String() {"Preview", "Save", "Email", "Exit"}
            Dim btn As New Button With {.Text = name, .Tag = name.ToLower}
            AddHandler btn.Click, AddressOf Choose
            pnl.Controls.Add(btn)
        Next
        Controls.Add(pnl)
    End Sub

    Private Sub Choose(ByVal sender As Object, ByVal e As EventArgs)
        Action = sender.Tag
        DialogResult = DialogResult.OK
    End Sub
End Class
