' Stand-in for the mail client that the steps recorder reaches through
' CreateObject("outlook.application"): CreateItem(0) gives a mail item whose Display prints the
' message and keeps a copy of each attachment in the Outbox folder beside this DLL.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("outlook.application")> _
Public Class Application
    Public Function CreateItem(ByVal ItemType As Integer) As MailItem
        Return New MailItem
    End Function
End Class

Public Class MailItem
    Public [To] As String
    Public Subject As String
    Public Body As String
    Public Attachments As New Attachments

    Public Sub Display()
        Dim outbox As String = Path.Combine(Path.GetDirectoryName(GetType(MailItem).Assembly.Location), "Outbox")
        Directory.CreateDirectory(outbox)
        Console.WriteLine("To: " & [To] & vbLf & "Subject: " & Subject & vbLf & vbLf & Body)
        For Each attached As String In Attachments.Files
            File.Copy(attached, Path.Combine(outbox, Path.GetFileName(attached)), True)
            Console.WriteLine("Attachment: " & Path.Combine(outbox, Path.GetFileName(attached)))
        Next
    End Sub
End Class

Public Class Attachments
    Public Files As New List(Of String)

    Public Sub Add(ByVal Source As String, ByVal AttachmentType As Integer)
        Files.Add(Source)
    End Sub
End Class
