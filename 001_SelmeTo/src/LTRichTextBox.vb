''' <summary>
''' The colours that LTRichTextBox writes in.
''' </summary>
Public Enum RtfColorCodes
    Black
    White
End Enum

''' <summary>
''' The chat's conversation: appends plain text in its TextColor on its HiglightColor, and the
''' rich text that the input control sends.
''' </summary>
Public Class LTRichTextBox
    Inherits RichTextBox
    Public Property TextColor() As RtfColorCodes = RtfColorCodes.Black
    Public Property HiglightColor() As RtfColorCodes = RtfColorCodes.White

    Public Sub AppendTextAsRtf(ByVal Text As String)
        [Select](TextLength, 0)
        SelectionColor = Color.FromName(TextColor.ToString)
        SelectionBackColor = Color.FromName(HiglightColor.ToString)
        SelectedText = Text
    End Sub

    Public Sub AppendRtf(ByVal Text As String)
        [Select](TextLength, 0)
        SelectedRtf = Text
        ' Each message stands on its own line, also where the inserted rich text drops its last
        ' paragraph mark.
        If Not Me.Text.EndsWith(vbLf) Then AppendText(vbLf)
        ' Reloading the whole text lays the inserted rich text out again; Mono draws it out of
        ' place otherwise.
        Rtf = Rtf
    End Sub
End Class
