Imports System.Data.SqlClient
Imports System.Math
Imports System.Net.Mail
Imports PELRAVEL_Base.WebDs
Imports NorraNix.Declaraciones

''' <summary>
''' Lets a user recover credentials by ID. btnMandarMail_Click looks the ID up, MandarMail emails
''' the ID and password to the stored address, and only a successful send leads to
''' DesbloquearUsuario clearing the block.
''' </summary>
Public Class frmRecordarContraseña
    ''' <summary>
    ''' SMTP settings, refilled from the first EmailSender row on each send.
    ''' </summary>
    Public MailServer As New ServerMails
    ''' <summary>
    ''' Holds the subject, recipient and body of the message being sent.
    ''' </summary>
    Public Report As New classReport
    ''' <summary>
    ''' Set by MandarMail and read right after it returns. It is True only when EnviarEmail reported
    ''' success.
    ''' </summary>
    Private mailEnviado As Boolean

    Private Sub frmProxy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TxtIdUser.Text = ""
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub btnMandarMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMandarMail.Click
        Try
            Dim SqlStr As String = ""
            Dim ds As New DataSet
            Dim mailDestino As String = ""

            ' An empty ID stops here, and the message box buttons do not change the outcome.
            If TxtIdUser.Text = "" Then
                MsgBox("Debe introducir un ID de Usuario válido!!", vbExclamation + vbOKCancel, "Error")
                Exit Sub
            End If

            ' Single quotes are doubled so the typed ID stays inside the SQL literal.
            SqlStr = "select txtEmail,IdUser,Passuser from administracionOnline.dbo.Newpermisos where IdUser='" & TxtIdUser.Text.Replace("'", "''") & "'"

            ds = MyReader(SqlStr, True, "YOUR_ACCESS_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count = 0 Then
                MsgBox("El ID de usuario no existe!!", vbExclamation + vbOKCancel, "Error")
                Exit Sub
            End If
            mailDestino = ds.Tables("Table").Rows(0).Item("txtEmail").ToString

            ' The mail body carries the ID and password joined as "ID / password". Unblocking
            ' waits for mailEnviado, so a failed send leaves the block in place.
            Me.MandarMail(mailDestino, ds.Tables("Table").Rows(0).Item("IdUSer").ToString + " / " + ds.Tables("Table").Rows(0).Item("Passuser").ToString)
            If mailEnviado Then Me.DesbloquearUsuario(ds.Tables("Table").Rows(0).Item("IdUSer").ToString, ds.Tables("Table").Rows(0).Item("Passuser").ToString)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an 8-character string from a cryptographic random source. Each character code is 33
    ''' plus a 32-bit random value mod 89, so codes fall in 33..121. For example, a value of 200
    ''' gives 200 mod 89 = 22, which is code 55, the character "7".
    ''' </summary>
    Public Function getRandomKey() As String
        Dim randomKey As String = Nothing
        Dim A As Integer
        Dim B As Integer
        Dim rndm As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
        Dim buffer(3) As Byte
        For A = 0 To 7
            rndm.GetBytes(buffer)
            B = 33 + CInt(BitConverter.ToUInt32(buffer, 0) Mod 89UI)
            randomKey += Chr(B)
        Next
        Return randomKey
    End Function

    ''' <summary>
    ''' Deletes the user's rows from usrPasswordsBloqueados, undoing what BloquearUsuario inserts.
    ''' It also resets the session's failed-attempt counter to 0.
    ''' </summary>
    Private Sub DesbloquearUsuario(user As String, pass As String)
        Dim SqlStr As String = ""
        Dim ds As New DataSet
        Try

            SqlStr = "delete FROM administracionOnline.dbo.usrPasswordsBloqueados where IdUser='" & user.Replace("'", "''") & "'"

            ds = MyReader(SqlStr, True, "YOUR_ACCESS_KEY", "Table", UserInfo.DataBase)

            UserInfo.intentosAccesoFallidos = 0
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub MandarMail(ByVal mail As String, ByVal IdUser_pass As String)
        Dim sSql As String = "select * from EmailSender"
        Dim ldsResult As DataSet = MyReader(sSql, True, "YOUR_ACCESS_KEY", "Table", "administraciononline")
        ' Reads only the first EmailSender row. An empty table throws here, and the exception
        ' reaches the caller's catch.
        Dim ldrResult As DataRow = ldsResult.Tables("Table").Rows(0)
        Me.MailServer.DomainCheck = ldrResult("SERVER")
        Me.MailServer.Sender_Email = ldrResult("EMAIL")
        Me.MailServer.Sender_Name = ldrResult("NAME")
        Me.MailServer.Sender_User = ldrResult("USUARIO")
        Me.MailServer.Sender_Password = ldrResult("PASSWORD")
        ' TIEMPO is multiplied by 1000 before it is stored.
        Me.MailServer.Tiempo = ldrResult("TIEMPO") * 1000
        Me.MailServer.Sender_Authentication = ldrResult("AUTHENTICATION")

        ' ErrMsg starts as the bare header and grows only when the send fails, so comparing it to
        ' "Errores:" tells success from failure.
        Dim ErrMsg As String = "Errores:"
        Report.M_Asunto = "SIMMIX recordar contraseña"
        Report.M_Contacto = mail
        Report.M_Mensaje = "El usuario y contraseña para la aplicacion SIMMIX es: " & IdUser_pass & vbCrLf & vbCrLf & "Saludos," & vbCrLf & "Contoso"
        Report.M_To = mail
        If Not EnviarEmail(Me.MailServer.DomainCheck.Trim, Me.MailServer.Sender_User.Trim, Me.MailServer.Sender_Password.Trim, Me.MailServer.Sender_Email.Trim,
                               Me.Report.M_Contacto, Me.Report.M_To, Me.Report.M_Asunto, Me.Report.M_Mensaje, Me.Report.M_Attach, 0) Then
            ErrMsg &= vbNewLine & Report.M_To
        End If
        mailEnviado = (ErrMsg = "Errores:")
        If ErrMsg <> "Errores:" Then
            MessageBox.Show("No se ha podido enviar el correo." & vbCrLf & "Por favor, póngase en contacto con soporte (soporte@contoso.example).", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Correo enviado. Por favor, revise su buzón de correo." & vbCrLf & "Si no lo recibe, póngase en contacto con nuestro soporte (soporte@contoso.example).", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Function EnviarEmail(ByVal DomainCheck As String, ByVal Sender_User As String, ByVal Sender_Password As String, ByVal Sender_Email As String,
                                 ByVal M_Contacto As String, ByVal M_To As String, ByVal M_Asunto As String,
                                 ByVal M_Mensaje As String, ByVal M_Attach As String, ByRef Contador As Integer) As Boolean
        Try
            ' Both the client and the message are disposed after the send.
            Using smtp As New SmtpClient(DomainCheck)
            smtp.Credentials = New System.Net.NetworkCredential(Sender_User, Sender_Password)
            Dim ma_from As New MailAddress(Sender_Email)
            Dim ma_to As New MailAddress(M_To, M_Contacto)
            Using Mensaje As New MailMessage(ma_from, ma_to)
            Mensaje.IsBodyHtml = False
            Mensaje.Subject = M_Asunto
            Mensaje.Body = M_Mensaje
            Mensaje.ReplyToList.Add(ma_from)
            ' When an attachment path is given, the file is attached as a generic octet stream and
            ' Export.Espera(2) runs before sending.
            If M_Attach <> "" Then
                Dim att As New Attachment(M_Attach, System.Net.Mime.MediaTypeNames.Application.Octet)
                Mensaje.Attachments.Add(att)
                Export.Espera(2)
            End If
            ' 600000 ms allows the send up to ten minutes.
            smtp.Timeout = 600000
            smtp.Send(Mensaje)
            EnviarEmail = True
            ' Contador counts successful sends back to the caller through ByRef.
            Contador += 1
            End Using
            End Using
        Catch ex As Exception
            ' Any exception, whether from the addresses, the connection or the send, returns False
            ' instead of propagating.
            EnviarEmail = False
        End Try
    End Function

    ''' <summary>
    ''' Plain field holder for the sender's server settings.
    ''' </summary>
    Public Class ServerMails
        Public DomainCheck As String
        Public Sender_Email As String
        Public Sender_Name As String
        Public Sender_User As String
        Public Sender_Password As String
        Public Sender_Authentication As Boolean
        Public Tiempo As Long
    End Class

    ''' <summary>
    ''' Plain field holder for one outgoing message.
    ''' </summary>
    Public Class classReport
        Public Id As Integer
        Public M_Contacto As String
        Public M_To As String
        Public M_Asunto As String
        Public M_Mensaje As String
        Public M_Attach As String
    End Class
End Class
