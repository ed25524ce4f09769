' Stand-in for the agent service's shared library (namespace LTSVC.Common): the commands and the
' message types that the tray client uses, and the service object that does the mailbox work on
' %ALLUSERSPROFILE%\EvvaLin\Inbox, Responses and Tickets.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports Microsoft.Win32

Namespace Common
    Public Enum CMD
        MSG_RESPONDED = 101
        MSG_DELETE
        TICKET_REQ_UPDATES
        TICKET_SUBMIT
    End Enum

    Public Enum PARAMETER
        ''' <summary>The SystemSettings slot of ShowTicket.</summary>
        USERSUBMITALLOWED = 19
    End Enum

    <Serializable()> _
    Public Class _Message
        Public MessageID As Integer
        Public From As String = ""
        Public Subject As String = ""
        Public Body As String = ""
        Public Questions As New List(Of _Question)
    End Class

    ''' <summary>QuestionType: 0 Textbox, 1 RadioButton, 2 CheckBox, 3 DropDownList, 4 DateAndTime.</summary>
    <Serializable()> _
    Public Class _Question
        Public QuestionID As Integer
        Public QuestionType As Integer
        Public Text As String = ""
        Public Choices As String() = {}
        Public Answer As String = ""
    End Class

    Public Class TrayService
        Inherits MarshalByRefObject
        Public ReadOnly MailRoot As String = Path.Combine(Environment.GetEnvironmentVariable("ALLUSERSPROFILE"), "EvvaLin")

        Public Overrides Function InitializeLifetimeService() As Object
            Return Nothing
        End Function

        Public Function MessageFromTray(ByVal ConsoleNumber As Integer, ByVal Command As Integer, ByVal Params As Object) As Object
            Select Case Command
                Case -2
                    Console.WriteLine("Chat from " & WebUtility.UrlDecode(Params(0)) & ": " & WebUtility.UrlDecode(Params(1)))
                Case CMD.MSG_RESPONDED
                    Return Responded(Params)
                Case CMD.MSG_DELETE
                    Dim file As String = Path.GetFullPath(CStr(Params).Replace("\"c, "/"c))
                    If Array.IndexOf(New String() {"Inbox", "Responses", "Tickets"}, Path.GetFileName(Path.GetDirectoryName(file))) > -1 _
                       AndAlso Path.GetDirectoryName(Path.GetDirectoryName(file)) = MailRoot Then IO.File.Delete(file)
                    Return "OK"
                Case CMD.TICKET_REQ_UPDATES
                    Return TicketUpdate(Params)
                Case CMD.TICKET_SUBMIT
                    Return SubmitTicket(Params)
                Case Else
                    Console.WriteLine("Console " & ConsoleNumber & " command " & Command & ": " & If(TypeOf Params Is String(), String.Join(", ", CType(Params, String())), Convert.ToString(Params)))
            End Select
            Return Nothing
        End Function

        ''' <summary>Reports whether the capture file ltss-&lt;console&gt;.jpg lies in the TempDir setting's folder.</summary>
        Public Function SendScreenShot(ByVal Name As String) As Boolean
            Dim key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\EvvaLin\Service\Settings")
            Dim tempDir As String = If(key Is Nothing, "%windir%\Temp", key.GetValue("TempDir", "%windir%\Temp"))
            Dim file As String = Environment.ExpandEnvironmentVariables(tempDir & "\ltss-" & Name.Substring(Name.IndexOf("-"c) + 1) & ".jpg")
            Console.WriteLine("Screenshot " & file & If(IO.File.Exists(file), " received", " missing"))
            Return IO.File.Exists(file)
        End Function

        ''' <summary>Slot 0 the message ID, 1 to 5 the answers, 6 the flag ("1" deletes), 8 to 12 the question IDs.</summary>
        Private Function Responded(ByVal args() As String) As String
            Dim file As String = FindById("Inbox", args(0))
            If file Is Nothing Then Return "ERROR"
            If args(6) <> "1" Then
                Dim doc As New XmlDocument
                doc.Load(file)
                For Each q As XmlElement In doc.GetElementsByTagName("Question")
                    Dim slot As Integer = Array.IndexOf(args, q("ID").InnerText, 8)
                    If slot > 7 Then SetText(q, "Answer", WebUtility.UrlEncode(args(slot - 7)))
                Next
                Directory.CreateDirectory(Path.Combine(MailRoot, "Responses"))
                doc.Save(Path.Combine(MailRoot, "Responses", Path.GetFileName(file)))
            End If
            IO.File.Delete(file)
            Return "OK"
        End Function

        ''' <summary>Slot 0 the ticket ID, 1 the escaped comment, added to the Body under who wrote it and when, 2 the escaped user.</summary>
        Private Function TicketUpdate(ByVal args() As String) As String
            Dim file As String = FindById("Tickets", args(0))
            If file Is Nothing Then Return "ERROR"
            Dim doc As New XmlDocument
            doc.Load(file)
            If args(1) <> "" Then
                Dim body As String = WebUtility.UrlDecode(doc.DocumentElement("Body").InnerText) & vbCrLf & vbCrLf & "--- " &
                    Uri.UnescapeDataString(args(2)) & ", " & Now.ToString & vbCrLf & Uri.UnescapeDataString(args(1))
                SetText(doc.DocumentElement, "Body", WebUtility.UrlEncode(body))
                doc.Save(file)
            End If
            Return WebUtility.UrlEncode(doc.DocumentElement("Status").InnerText) & "<DIL>" & doc.DocumentElement("Subject").InnerText
        End Function

        ''' <summary>Slot 0 the subject, 1 the body, 2 From, 3 CC, 4 the importance, 5 the path of the attachment, which moves into Tickets\&lt;ID&gt;\, or "".</summary>
        Private Function SubmitTicket(ByVal args() As String) As String
            Dim folder As String = Path.Combine(MailRoot, "Tickets")
            Directory.CreateDirectory(folder)
            Dim id As Integer = 1
            For Each existing As String In Directory.GetFiles(folder, "*.xml")
                Dim number As Integer
                If Integer.TryParse(Path.GetFileNameWithoutExtension(existing), number) AndAlso number >= id Then id = number + 1
            Next
            Dim doc As New XmlDocument
            doc.AppendChild(doc.CreateElement("Message"))
            SetText(doc.DocumentElement, "ID", id.ToString)
            SetText(doc.DocumentElement, "From", WebUtility.UrlEncode(args(2)))
            SetText(doc.DocumentElement, "Received", Now.ToFileTime.ToString)
            SetText(doc.DocumentElement, "Subject", WebUtility.UrlEncode(args(0)))
            SetText(doc.DocumentElement, "Body", WebUtility.UrlEncode(args(1)))
            SetText(doc.DocumentElement, "CC", WebUtility.UrlEncode(args(3)))
            SetText(doc.DocumentElement, "Importance", args(4))
            SetText(doc.DocumentElement, "Status", "New")
            If args(5) <> "" AndAlso IO.File.Exists(args(5)) Then
                Dim target As String = Path.Combine(folder, id.ToString, Path.GetFileName(args(5)))
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                IO.File.Delete(target)
                IO.File.Move(args(5), target)
                SetText(doc.DocumentElement, "Attachment", WebUtility.UrlEncode(Path.GetFileName(args(5))))
            End If
            doc.Save(Path.Combine(folder, id & ".xml"))
            Console.WriteLine("Ticket " & id & " from " & args(2) & ": " & args(0))
            Return id.ToString
        End Function

        Private Function FindById(ByVal folder As String, ByVal id As String) As String
            If Not Directory.Exists(Path.Combine(MailRoot, folder)) Then Return Nothing
            For Each file As String In Directory.GetFiles(Path.Combine(MailRoot, folder), "*.xml")
                Dim doc As New XmlDocument
                doc.Load(file)
                If WebUtility.UrlDecode(doc.DocumentElement("ID").InnerText) = id Then Return file
            Next
            Return Nothing
        End Function

        Private Sub SetText(ByVal parent As XmlElement, ByVal name As String, ByVal value As String)
            If parent(name) Is Nothing Then parent.AppendChild(parent.OwnerDocument.CreateElement(name))
            parent(name).InnerText = value
        End Sub
    End Class
End Namespace
