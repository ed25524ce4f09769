Imports LTSVC.Common

''' <summary>
''' Shows a message (From, Subject, Body) and a field for each of its questions by its
''' QuestionType, keeping each answer in its _Question. Respond raises MessageFinished.
''' </summary>
Public Class ucMessage
    Inherits UserControl
    Public Event QuestionAnswered(ByVal sender As Object)
    Public Event MessageFinished(ByVal sender As Object)
    Private ReadOnly pnlBody As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
    Private WithEvents btnRespond As New Button With {.Text = "Respond", .Dock = DockStyle.Bottom, .Enabled = False}
    Private ReadOnly Fields As New List(Of Control)
    Private m_Message As _Message

    Public Sub New()
        Controls.Add(pnlBody)
        Controls.Add(btnRespond)
    End Sub

    Public Property Message() As _Message
        Get
            Return m_Message
        End Get
        Set(ByVal value As _Message)
            m_Message = value
            AddLabel("From: " & value.From, True)
            AddLabel("Subject: " & value.Subject, True)
            AddLabel(value.Body, False)
            For Each q As _Question In value.Questions
                AddLabel(q.Text, True)
                Fields.Add(AnswerField(q))
                pnlBody.Controls.Add(Fields(Fields.Count - 1))
            Next
        End Set
    End Property

    Public Function AllQuestionsAnswered() As Boolean
        Return m_Message.Questions.TrueForAll(Function(q) q.Answer <> "")
    End Function

    Public Sub AllowRespond(ByVal Allow As Boolean)
        btnRespond.Enabled = Allow
    End Sub

    Public Sub AllowAnswers(ByVal Allow As Boolean)
        For Each field As Control In Fields
            field.Enabled = Allow
        Next
    End Sub

    Private Function AnswerField(ByVal q As _Question) As Control
        Select Case CType(q.QuestionType, QuestionType)
            Case QuestionType.RadioButton, QuestionType.CheckBox
                Dim box As New FlowLayoutPanel With {.AutoSize = True}
                Dim changed As EventHandler = Sub() SetAnswer(q, String.Join("|", (From opt As Object In box.Controls Where opt.Checked Select CStr(opt.Text)).ToArray))
                For Each choice As String In q.Choices
                    Dim opt As Object = If(q.QuestionType = QuestionType.RadioButton, CType(New RadioButton, Control), New CheckBox)
                    opt.Text = choice
                    opt.AutoSize = True
                    opt.Checked = Array.IndexOf(q.Answer.Split("|"c), choice) > -1
                    If TypeOf opt Is RadioButton Then AddHandler CType(opt, RadioButton).CheckedChanged, changed Else AddHandler CType(opt, CheckBox).CheckedChanged, changed
                    box.Controls.Add(opt)
                Next
                Return box
            Case QuestionType.DropDownList
                Dim list As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 300}
                list.Items.AddRange(q.Choices)
                list.SelectedItem = q.Answer
                AddHandler list.SelectedIndexChanged, Sub() SetAnswer(q, list.Text)
                Return list
            Case QuestionType.DateAndTime
                Dim picker As New DateTimePicker
                Dim answered As Date
                If Date.TryParse(q.Answer, answered) Then picker.Value = answered
                AddHandler picker.ValueChanged, Sub() SetAnswer(q, picker.Value.ToString)
                Return picker
            Case Else
                Dim text As New TextBox With {.Text = q.Answer, .Width = 400}
                AddHandler text.TextChanged, Sub() SetAnswer(q, text.Text)
                Return text
        End Select
    End Function

    Private Sub SetAnswer(ByVal q As _Question, ByVal Answer As String)
        q.Answer = Answer
        RaiseEvent QuestionAnswered(q)
    End Sub

    Private Sub AddLabel(ByVal Text As String, ByVal Bold As Boolean)
        pnlBody.Controls.Add(New Label With {.Text = Text, .AutoSize = True, .MaximumSize = New Size(600, 0), .Font = New Font(Font, If(Bold, FontStyle.Bold, FontStyle.Regular))})
    End Sub

    Private Sub btnRespond_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRespond.Click
        RaiseEvent MessageFinished(m_Message)
    End Sub
End Class
