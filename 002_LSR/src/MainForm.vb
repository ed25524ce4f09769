''' <summary>
''' The recorder's window. While it is open a timer takes a capture each second; Stop ends the
''' recording and hands the frames to FinishRecording.
''' </summary>
Public Class MainForm
    Inherits Form
    Private WithEvents tmrCapture As New Timer With {.Interval = 1000}
    Private WithEvents btnStop As New Button With {.Text = "Stop", .Dock = DockStyle.Fill}
    Private LastCapture As Bitmap

    Public Sub New()
        Text = "Steps Recorder"
        ClientSize = New Size(220, 50)
        TopMost = True
        Controls.Add(btnStop)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        tmrCapture.Start()
    End Sub

    Private Sub tmrCapture_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCapture.Tick
        AddFrame(DoCapture())
    End Sub

    ''' <summary>
    ''' A capture that is not Nothing and does not match the last one becomes a new frame.
    ''' </summary>
    Public Sub AddFrame(ByVal Capture As Bitmap)
        If Capture Is Nothing Then Return
        If LastCapture IsNot Nothing AndAlso doImagesMatch(Capture, LastCapture) Then Return
        ' ResizeImage disposes the capture, so a copy is kept for the next comparison.
        LastCapture = New Bitmap(Capture)
        Frames.Add(New Frame With {.Time = Now, .Image = ConvertBitmapToJPEG(ResizeImage(Capture, 1024, 768, True))})
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        tmrCapture.Stop()
        FinishRecording()
        Close()
    End Sub
End Class
