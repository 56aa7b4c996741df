''' <summary>
''' Holds one outgoing message's addresses, subject, body, attachment path and SMTP login in public
''' fields, and sends it with a single call to envia. Callers must fill the fields first, because
''' envia reads all of them only at send time.
''' </summary>
Public Class Correo

    Public Remitente As String
    Public Destinatario As String
    Public CC As String
    Public CCO As String
    Public Asunto As String
    Public Mensaje As String
    Public bodyHTML As Boolean
    Public STMPServer As String
    Public ARCHadjunto As String
    Public UserName As String
    Public PassWord As String

    'Envia el correo; el puerto del servidor se toma de system.net/mailSettings
    Public Sub envia()
        ' The Using block disposes both the message and the client. That also releases the
        ' attachment's file handle once Send returns or throws.
        Using ObjMensaje As MailMessage = New MailMessage(Remitente, Destinatario), ObjCliente As SmtpClient = New SmtpClient(STMPServer)
            ObjMensaje.Subject = Asunto
            ObjMensaje.Body = Mensaje
            ObjMensaje.IsBodyHtml = bodyHTML
            ObjMensaje.SubjectEncoding = System.Text.Encoding.UTF8
            ObjMensaje.BodyEncoding = System.Text.Encoding.UTF8
            ' In VB a Nothing string compares equal to "", so unset CC, CCO or ARCHadjunto fields
            ' are skipped. MailAddressCollection.Add also accepts a comma-separated list here.
            If CC <> "" Then ObjMensaje.CC.Add(CC)
            If CCO <> "" Then ObjMensaje.Bcc.Add(CCO)
            ' ARCHadjunto is a path to a file on disk, which is read when the message is sent.
            If ARCHadjunto <> "" Then ObjMensaje.Attachments.Add(New Attachment(ARCHadjunto))

            ObjCliente.Credentials = New System.Net.NetworkCredential(UserName, PassWord)
            ObjCliente.Send(ObjMensaje)
        End Using
    End Sub

End Class
