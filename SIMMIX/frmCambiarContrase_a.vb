''' <summary>
''' Changes the logged-in user's password after a chain of checks, then rewrites the stored
''' references to it in one batch. The save button checks that all three boxes are filled, that the
''' current password matches UserInfo.PassUser ignoring case, that CumpleSeguridadPassword accepts
''' the new one and that both new entries agree; the first failure shows a message and stops.
''' CambiarPasswordUsuario sends one transaction that logs the change, updates the permissions row
''' and replaces the user's compound identifier in the per-database tables. It then updates UserInfo
''' so later queries use the new password.
''' </summary>
Public Class frmCambiarContraseña
    Public MailServer As New ServerMails
    Public Report As New classReport

    Public Class ServerMails
        Public DomainCheck As String
        Public Sender_Email As String
        Public Sender_Name As String
        Public Sender_User As String
        Public Sender_Password As String
        Public Sender_Authentication As Boolean
        Public Tiempo As Long
    End Class

    Public Class classReport
        Public Id As Integer
        Public M_Contacto As String
        Public M_To As String
        Public M_Asunto As String
        Public M_Mensaje As String
        Public M_Attach As String
    End Class

    ''' <summary>
    ''' Despite its name, this handles this form's Load and empties the three password boxes each
    ''' time the form opens.
    ''' </summary>
    Private Sub frmProxy_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TxtPassActual.Text = ""
        txtPassNew.Text = ""
        TxtPassNewRepeat.Text = ""
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub btnGrabarContraseña_Click(sender As System.Object, e As System.EventArgs) Handles btnGrabarContraseña.Click
        Try
            If TxtPassActual.Text = "" Then
                MsgBox("Debe introducir la contraseña actual!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return
            End If

            If txtPassNew.Text = "" Then
                MsgBox("Debe introducir la contraseña nueva!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return
            End If

            If TxtPassNewRepeat.Text = "" Then
                MsgBox("Debe introducir la contraseña nueva repetida!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return
            End If

            ' Both sides are compared in upper case, so a current password typed as abc matches a
            ' stored ABC.
            If UCase(TxtPassActual.Text) <> UCase(UserInfo.PassUser) Then
                MsgBox("La contraseña actual no es válida!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return
            End If

            ' On length or history failures the function has already shown its own message, so the
            ' user sees two.
            If CumpleSeguridadPassword(UserInfo.IdUser, txtPassNew.Text) = False Then
                MsgBox("La nueva contraseña no cumple con los requisitos de seguridad!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return
            End If

            ' The two new entries are compared only after the strength rules, so a weak password
            ' is reported even when the repetition differs.
            If txtPassNew.Text <> TxtPassNewRepeat.Text Then
                MsgBox("La contraseña nueva y su repeticion no coinciden!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return
            End If


            CambiarPasswordUsuario(txtPassNew.Text)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbNewLine, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The compound identifier joins product, database, user and the uppercased password with
    ''' hyphens: product P, database D, user U and new password abc1!xyz give P-D-U-ABC1!XYZ. Rows
    ''' holding the old identifier receive the new one.
    ''' </summary>
    Sub CambiarPasswordUsuario(PassuserNew As String)
        Try
            Dim SQL As String = ""

            Dim iduser_new As String = UserInfo.Product & "-" & UserInfo.DataBase & "-" & UserInfo.IdUser & "-" & UCase(PassuserNew)
            Dim iduser_old As String = UserInfo.Product & "-" & UserInfo.DataBase & "-" & UserInfo.IdUser & "-" & UCase(UserInfo.PassUser)

            ' All statements go inside one BEGIN TRANSACTION ... commit and are sent together in a
            ' single MyReader call.
            SQL = "BEGIN TRANSACTION "
            ' This history row is what CumpleSeguridadPassword reads back, newest first, to refuse
            ' recent passwords.
            SQL = SQL & "insert into administracionOnline.dbo.usrPasswords values ('" & SqlText(UserInfo.IdUser) & "','" & SqlText(UserInfo.PassUser) & "','" & SqlText(PassuserNew) & "',getdate()) "
            SQL = SQL & "update administracionOnline.dbo.NewPermisos set passUser='" & SqlText(PassuserNew) & "' where IdUser='" & SqlText(UserInfo.IdUser) & "' and passUser='" & SqlText(UserInfo.PassUser) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.Segmentaciones_Usuarios set ID_USER='" & SqlText(iduser_new) & "' where ID_USER='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.Redes_Usuarios set ID_USER='" & SqlText(iduser_new) & "' where ID_USER='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.Arma_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.zona_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.concesion_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.concesiones_Ptes_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.puntosventa_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.puntosventa_Ptes_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.idr_idp_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & "update [" & UserInfo.DataBase & "].dbo.region_7 set IDUNICO='" & SqlText(iduser_new) & "' where IDUNICO='" & SqlText(iduser_old) & "' "
            SQL = SQL & " commit"

            PELRAVEL_Base.WebDs.MyReader(SQL, False, "<ACCESS_KEY>", "Table", UserInfo.DataBase)

            ' Reached only if the call above raised no exception; on error the message is shown
            ' and UserInfo keeps the old password and identifier.
            UserInfo.PassUser = PassuserNew
            UserInfo.IdUnico = iduser_new


        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbNewLine, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Doubles single quotes for values placed inside '...' literals, e.g. it's becomes it''s.
    ''' </summary>
    Private Function SqlText(value As String) As String
        Return Replace(value, "'", "''")
    End Function
    ''' <summary>
    ''' Returns True only when the password has at least 8 characters, at least one digit, at least
    ''' one character from the symbol list, and differs from the Pass value of each of the user's 5
    ''' most recent history rows by Fecha. bLetras and bOtros become True once the length and
    ''' history checks pass, so they add no further condition. Length and history failures show a
    ''' message; a missing digit or symbol returns False silently. For example, abcdefgh1 fails for
    ''' lack of a symbol, while abcdef1! passes if not used recently.
    ''' </summary>
    Private Function CumpleSeguridadPassword(userId As String, pass As String) As Boolean
        CumpleSeguridadPassword = False
        Try

            Dim bNumeros As Boolean = False
            Dim bSimbolos As Boolean = False
            Dim bLetras As Boolean = False
            Dim bOtros As Boolean = False

            If pass.Length < 8 Then
                MsgBox("La contraseña no tiene 8 o más caracteres!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                Return CumpleSeguridadPassword
            Else
                bLetras = True
            End If

            For i As Integer = 0 To pass.Length - 1
                Select Case pass(i).ToString
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        bNumeros = True
                    Case "!", "|", "·", "#", "$", "%", "&", "¬", "/", "(", ")", "=", "?", "¿", "¡", "+", "*", "]", "^", "[", "¨", "{", "}", "ç", ",", ";", ".", ":", "-", "_", "\", "º", "ª"
                        bSimbolos = True
                End Select
            Next

            ' comprobamos no repetir las 5 ultimas
            Dim SQL As String = "SELECT top 5 * FROM administracionOnline.dbo.usrPasswords where IdUser='" & SqlText(userId) & "' order by Fecha desc"
            Dim dta = New DataSet
            dta = PELRAVEL_Base.WebDs.MyReader(SQL, True, "<ACCESS_KEY>", "Table", UserInfo.DataBase)

            For i As Integer = 0 To dta.Tables("Table").Rows.Count - 1
                If pass = dta.Tables("Table").Rows(i).Item("Pass").ToString Then
                    MsgBox("La contraseña coincide con una de las 5 últimas utilizadas!!", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Error")
                    Return CumpleSeguridadPassword
                End If
            Next
            bOtros = True

            If bNumeros = True And bLetras = True And bSimbolos = True And bOtros = True Then
                CumpleSeguridadPassword = True
            End If

        Catch ex As Exception
            ' Any exception, such as a failed history query, counts as a failed check.
            CumpleSeguridadPassword = False
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbNewLine, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
