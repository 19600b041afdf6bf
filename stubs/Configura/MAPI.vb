' Stand-in for Configura.Helpers.MAPI (mail through the mail client): a plain stand-in that writes the mail it would send as a .eml file in the Outbox folder under PMPointer.GetPMFolder.
Namespace Configura.Helpers
    Public Class MAPI
        Private ReadOnly _to As New List(Of String)
        Private ReadOnly _attachments As New List(Of String)

        Public Sub AddAttachment(file As String)
            _attachments.Add(file)
        End Sub

        Public Sub AddRecipientTo(address As String)
            _to.Add(address)
        End Sub

        Public Sub SendMailPopup(subject As String, body As String)
            Dim outbox As String = Path.Combine(Configura.Lib.PMPointer.GetPMFolder, "Outbox")
            Directory.CreateDirectory(outbox)
            Dim mail As New Text.StringBuilder
            mail.AppendLine("To: " & String.Join(", ", _to))
            mail.AppendLine("Subject: " & subject)
            For Each a In _attachments
                mail.AppendLine("X-Attachment: " & a)
            Next
            mail.AppendLine().AppendLine(body)
            File.WriteAllText(Path.Combine(outbox, Date.Now.ToString("yyyyMMdd-HHmmss-fff") & ".eml"), mail.ToString)
        End Sub
    End Class
End Namespace
