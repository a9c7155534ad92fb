''' <summary>
''' Sends one SMTP mail with this workstation's settings, which are read from MyPoste again on every
''' call. Any failure is caught and handed back as the return value instead of being thrown, so
''' callers test the result for Nothing. Failures include a malformed address, a missing attachment
''' file or a refused connection.
''' </summary>
Public NotInheritable Class cMailSend

    ''' <summary>
    ''' Sends a mail with this workstation's settings (defs.MyPoste). Returns Nothing when the
    ''' server took it, else the exception that stopped it.
    ''' </summary>
    Public Shared Function SendMail(ByVal dest As String, ByVal subject As String, ByVal body As String, ByVal attachments As IEnumerable(Of String), ByVal cc As String, ByVal isBodyHtml As Boolean) As Exception
        Try
            Using msg As New Net.Mail.MailMessage(New Net.Mail.MailAddress(MyPoste.MailSender, MyPoste.MailSenderClearName), New Net.Mail.MailAddress(dest))
                msg.Subject = subject
                msg.Body = body
                msg.IsBodyHtml = isBodyHtml
                ' MailAddressCollection.Add parses the text, so cc may hold several addresses
                ' separated by commas.
                If cc <> "" Then msg.CC.Add(cc)
                If attachments IsNot Nothing Then
                    For Each fileName As String In attachments
                        msg.Attachments.Add(New Net.Mail.Attachment(fileName))
                    Next
                End If
                Using client As New Net.Mail.SmtpClient(MyPoste.SMTPServer, MyPoste.SMTPPort)
                    client.EnableSsl = MyPoste.SMTPUseSSL
                    ' Credentials are set only when the workstation asks for authentication;
                    ' otherwise the client sends without any.
                    If MyPoste.SMTPUseAuth Then client.Credentials = New Net.NetworkCredential(MyPoste.SMTPUser, MyPoste.SMTPPass)
                    client.Send(msg)
                End Using
            End Using
            Return Nothing
        Catch ex As Exception
            Return ex
        End Try
    End Function
End Class
