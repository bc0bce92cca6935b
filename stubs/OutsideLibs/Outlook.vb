' Stand-in for Outlook as src/ reaches it with CreateObject("Outlook.Application") (late bound): CreateItem(0)
' gives a mail item with To, Subject, HTMLBody, Attachments.Add(path) and Display(). Display does not send:
' it leaves the draft for a person to read, as a folder holding draft.html (recipients, subject, attachment
' list, body) and copies of the attachments. The folder is made under AppSettings("OutlookDraftsPath"), or
' the REQUIS_OUTBOX environment variable, or $HOME/Outbox.
Imports System.Configuration
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace OutlookStandIn
    <ComVisible(True), ProgId("Outlook.Application")>
    Public Class Application
        ''' <summary>0 = olMailItem, the only kind the program asks for.</summary>
        Public Function CreateItem(ItemType As Object) As Object
            If CInt(ItemType) <> 0 Then Throw New NotSupportedException("Only mail items (0) can be created.")
            Return New MailItem()
        End Function
    End Class

    Public Class MailItem
        Public Property [To] As String = ""
        Public Property Subject As String = ""
        Public Property HTMLBody As String = ""
        Public ReadOnly Property Attachments As New Attachments()

        Public Sub Display(Optional Modal As Object = Nothing)
            Dim root = ConfigurationManager.AppSettings("OutlookDraftsPath")
            If String.IsNullOrEmpty(root) Then root = Environment.GetEnvironmentVariable("REQUIS_OUTBOX")
            If String.IsNullOrEmpty(root) Then root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Outbox")
            Dim name = $"{Date.Now:yyyyMMdd-HHmmss-fff} {Subject}"
            For Each ch In Path.GetInvalidFileNameChars().Concat({"\"c, "/"c, ":"c})
                name = name.Replace(ch, "_"c)
            Next
            Dim DraftFolder = Path.Combine(root, If(name.Length > 100, name.Substring(0, 100), name))
            Directory.CreateDirectory(DraftFolder)
            Dim h As New StringBuilder("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>")
            h.Append(Net.WebUtility.HtmlEncode(Subject)).Append("</title></head><body><table>")
            h.Append("<tr><th align=left>Para:</th><td>").Append(Net.WebUtility.HtmlEncode([To])).Append("</td></tr>")
            h.Append("<tr><th align=left>Asunto:</th><td>").Append(Net.WebUtility.HtmlEncode(Subject)).Append("</td></tr>")
            For Each a In Attachments.Paths
                Dim fileName = Path.GetFileName(a.Replace("\"c, "/"c))
                File.Copy(a, Path.Combine(DraftFolder, fileName), True)
                h.Append("<tr><th align=left>Adjunto:</th><td><a href=""").Append(Uri.EscapeDataString(fileName)).Append(""">")
                h.Append(Net.WebUtility.HtmlEncode(fileName)).Append("</a></td></tr>")
            Next
            h.Append("</table><hr>").Append(HTMLBody).Append("</body></html>")
            File.WriteAllText(Path.Combine(DraftFolder, "draft.html"), h.ToString(), Encoding.UTF8)
            Console.WriteLine("Outlook: draft written to " & DraftFolder)
        End Sub
    End Class

    Public Class Attachments
        Friend ReadOnly Paths As New List(Of String)
        ''' <summary>Adds a file; like Outlook, a missing file is an error at once.</summary>
        Public Function Add(Source As Object) As Object
            Dim p = CStr(Source)
            If Not File.Exists(p) Then Throw New FileNotFoundException("Cannot add the attachment: file not found.", p)
            Paths.Add(p) : Return p
        End Function
    End Class
End Namespace
