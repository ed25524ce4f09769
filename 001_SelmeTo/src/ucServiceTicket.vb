''' <summary>
''' Shows a service ticket, with a comment box whose Add button raises CommentAdded.
''' </summary>
Public Class ucServiceTicket
    Inherits UserControl
    Public Event CommentAdded(ByVal comment As String, ByVal ticketID As Integer)
    Public Property TicketID() As Integer
    Private ReadOnly lblSubject As New Label With {.Dock = DockStyle.Top, .AutoSize = True}
    Private ReadOnly lblFrom As New Label With {.Dock = DockStyle.Top, .AutoSize = True}
    Private ReadOnly lblReceived As New Label With {.Dock = DockStyle.Top, .AutoSize = True}
    Private ReadOnly txtBody As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Private ReadOnly txtComment As New TextBox With {.Dock = DockStyle.Fill}
    Private WithEvents btnAdd As New Button With {.Text = "Add Comment", .Dock = DockStyle.Right, .Width = 100}

    Public Sub New()
        Dim pnlComment As New Panel With {.Dock = DockStyle.Bottom, .Height = 26}
        pnlComment.Controls.Add(txtComment)
        pnlComment.Controls.Add(btnAdd)
        Controls.AddRange(New Control() {txtBody, pnlComment, lblReceived, lblFrom, lblSubject})
        lblSubject.Font = New Font(Font, FontStyle.Bold)
    End Sub

    Public WriteOnly Property Subject() As String
        Set(ByVal value As String)
            lblSubject.Text = value
        End Set
    End Property

    Public WriteOnly Property From() As String
        Set(ByVal value As String)
            lblFrom.Text = "From: " & value
        End Set
    End Property

    Public WriteOnly Property Received() As String
        Set(ByVal value As String)
            lblReceived.Text = "Received: " & value
        End Set
    End Property

    Public WriteOnly Property Body() As String
        Set(ByVal value As String)
            txtBody.Text = value
        End Set
    End Property

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        RaiseEvent CommentAdded(txtComment.Text, TicketID)
        txtComment.Clear()
    End Sub
End Class
