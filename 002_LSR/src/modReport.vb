''' <summary>
''' One recorded step: when it was taken and its picture as JPEG bytes.
''' </summary>
Public Class Frame
    Public Time As Date
    Public Image As Byte()
End Class

Module modReport
    Public Frames As New List(Of Frame)

    ''' <summary>
    ''' Builds one MHTML document: an HTML page listing the steps in order, each with its number,
    ''' time and picture, followed by each picture as a base64 image/jpeg part that the page names
    ''' by its Content-ID.
    ''' </summary>
    Public Function GenerateReport(ByVal Steps As List(Of Frame)) As String
        Const Boundary As String = "----=_NextPart_LSR_Steps"
        Dim html As New Text.StringBuilder("<html><head><meta charset=""utf-8""><title>Recorded Steps</title></head><body><h1>Recorded Steps</h1>")
        Dim parts As New Text.StringBuilder()
        For i As Integer = 0 To Steps.Count - 1
            html.AppendFormat("<h2>Step {0}: {1}</h2><img src=""cid:step{0}.jpg""><br>", i + 1, Steps(i).Time)
            parts.Append("--" & Boundary & vbCrLf & "Content-Type: image/jpeg" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & _
                         "Content-ID: <step" & (i + 1) & ".jpg>" & vbCrLf & vbCrLf & _
                         Convert.ToBase64String(Steps(i).Image, Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
        Next
        html.Append("</body></html>")
        Return "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/related; type=""text/html""; boundary=""" & Boundary & """" & vbCrLf & vbCrLf & _
               "--" & Boundary & vbCrLf & "Content-Type: text/html; charset=""utf-8""" & vbCrLf & "Content-Location: file:///steps.htm" & vbCrLf & vbCrLf & _
               html.ToString & vbCrLf & parts.ToString & "--" & Boundary & "--" & vbCrLf
    End Function
End Module
