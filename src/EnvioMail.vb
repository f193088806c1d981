Imports System.Net.Mail

Public Class EnvioMail

    ''' <summary>
    ''' Returns True only after the message is sent and the note's state is updated, and False for
    ''' invalid addresses or SMTP failures.
    ''' </summary>
    Public Function enviarMail(ByVal para As String, ByVal cco As String, ByVal cc As String, ByVal adjunto As String, ByVal asunto As String, ByVal mensaje As String, ByVal r As Remito)
        Dim correo As New System.Net.Mail.MailMessage()
        Dim smtp As New System.Net.Mail.SmtpClient()
        smtp.Credentials = New System.Net.NetworkCredential("info@remitos.example", "SMTP_PASSWORD_PLACEHOLDER")
        smtp.Host = System.Configuration.ConfigurationManager.AppSettings("SmtpHost")
        smtp.Port = CInt(System.Configuration.ConfigurationManager.AppSettings("SmtpPort"))
        smtp.EnableSsl = CBool(System.Configuration.ConfigurationManager.AppSettings("SmtpSsl"))
        Try


            ' Accepts a comma-separated list; a malformed address throws FormatException and an
            ' empty one ArgumentException, handled by the outer Catch.
            correo.[To].Add(para)

            ' In VB, Nothing equals "", so a null address also skips this.
            If cco <> "" Then
                correo.Bcc.Add(cco)
            End If
            If cc <> "" Then
                correo.CC.Add(cc)
            End If
            correo.From = New MailAddress("info@remitos.example", "SELMEVIA", System.Text.Encoding.UTF8)
            correo.Subject = asunto
            correo.SubjectEncoding = System.Text.Encoding.UTF8
            correo.Body = mensaje
            correo.BodyEncoding = System.Text.Encoding.UTF8
            correo.Priority = System.Net.Mail.MailPriority.Normal
            correo.IsBodyHtml = True
            If adjunto <> "" Then
                Dim datos As New System.Net.Mail.Attachment(adjunto)
                correo.Attachments.Add(datos)
            End If
            Try
                smtp.Send(correo)

                ' Reached only if Send returns, so a failed send leaves the note's state
                ' unchanged. The state goes to the table of the system logged in.
                If sistemaRemito = "DALROZA" Then
                    Dim [rem] As New pRemito()
                    [rem].actualizarEstado(r)
                Else
                    Dim remPena As New pRemitoPena()
                    remPena.actualizarEstado(r)
                End If
                enviarMail = True

            Catch ex As System.Net.Mail.SmtpException
                MessageBox.Show(ex.ToString(), "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                enviarMail = False
            End Try
        Catch ex As System.Exception When TypeOf ex Is System.FormatException OrElse TypeOf ex Is System.ArgumentException
            MessageBox.Show("Destinatarios no válidos", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            enviarMail = False
        Finally
            ' Closes the attachment, so the note's PDF can be written again, and the connection.
            ' Under Mono the message's Dispose leaves its attachments open, so each one is closed.
            For Each adjuntoCorreo As System.Net.Mail.Attachment In correo.Attachments
                adjuntoCorreo.Dispose()
            Next
            correo.Dispose()
            smtp.Dispose()
        End Try
    End Function
End Class
