Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports NorraNix

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns how many permission rows match the current user's credentials and sets myDatabase
    ''' only when exactly one row matches; with one match it also checks the stored activation key
    ''' before enabling the login fields.
    ''' </summary>
    Private Function CargarGrid(Optional ByRef myDatabase As String = "") As Integer

        Dim Resultado As Integer = 0
        Try
            ' Single quotes are doubled so the user id and password stay inside their SQL string
            ' literals.
            Dim strSql As String = String.Format("select Product,BbDd as [DataBase],TipoSeg as [Seg.],TipoRed as [Red],Empresa from administracionOnline.dbo.newPermisos  where IdUser='{0}' and PassUser='{1}' ", Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"))
            Dim ds = New DataSet
            ds = WebDs.MyReader(strSql, True, "<WEB_SERVICE_KEY>", "Table", UserInfo.DataBase)

            Resultado = ds.Tables("Table").Rows.Count

            If Resultado > 1 Then

            ElseIf Resultado = 1 Then
                'Control Keys
                UserInfo.Product = ds.Tables("Table").Rows(0).Item("Product").ToString
                myDatabase = ds.Tables("Table").Rows(0).Item("DataBase").ToString
                UserInfo.Empresa = ds.Tables("Table").Rows(0).Item("Empresa").ToString

                ' An all-zero seed means this machine has stored no seed yet, so a new seed and
                ' machine id are generated and saved.
                UserInfo.KeySeed = GetSetting("Simmix", "Inicio", "KeySeed", "0,0,0,0,0,0,0,0,0")

                If UserInfo.KeySeed = "0,0,0,0,0,0,0,0,0" Then
                    GenerarClaves()
                End If

                UserInfo.IdPc = GetSetting("Simmix", "Inicio", "Id")
                ' Both values are re-read from the settings store, so the seed and id used below
                ' are the saved ones.
                UserInfo.KeySeed = GetSetting("Simmix", "Inicio", "KeySeed")

                ' KeyNeed "0" means no activation value is loaded yet; if the server has no row
                ' for this seed and machine, it stays 0.
                If UserInfo.KeyNeed = "0" Then

                    ds = WebDs.MyReader(String.Format("Select * from administracionOnline.dbo.usrkeysOnline where keyseed='{0}'  and idPc='{1}'", Replace(UserInfo.KeySeed, "'", "''"), Replace(UserInfo.IdPc, "'", "''")), True, "<WEB_SERVICE_KEY>", "Table", UserInfo.DataBase)

                    If ds.Tables("Table").Rows.Count > 0 Then
                        UserInfo.KeyNeed = ds.Tables("Table").Rows(0).Item("KeyNeed")
                    Else
                        UserInfo.KeyNeed = 0
                    End If
                End If
                Dim keys = Split(UserInfo.KeySeed, ",")
                Dim CalculatedKey As Double

                ' The nine digits are summed in three interleaved groups, then multiplied and
                ' squared; for seed 1,2,3,4,5,6,7,8,9: (1+3+5)=9, (2+4+6)=12, (7+8+9)=24,
                ' 9*12*24=2592, squared 6718464.
                CalculatedKey = CStr((((CInt(keys(0)) + CInt(keys(2)) + CInt(keys(4))) * (CInt(keys(1)) + CInt(keys(3)) + CInt(keys(5)))) * (CInt(keys(6)) + CInt(keys(7)) + CInt(keys(8)))) ^ 2)

                ' On a mismatch the activation button is shown and the method returns before the
                ' login fields are enabled.
                If CalculatedKey <> UserInfo.KeyNeed Then
                    NavBtnActivación.Enabled = True
                    NavBtnActivación.Visible = True
                    Return Resultado
                Else
                    NavBtnActivación.Visible = False
                End If
                txtUser.Enabled = True
                txtPassword.Enabled = True
                btnAceptar.Enabled = True

                txtUser.Focus()
                Application.DoEvents()
            End If

        Catch e As SqlClient.SqlException
            ' Only SQL errors are caught here; other exceptions reach the caller.
            XtraMessageBox.Show("Error obteniendo las Bases de Datos: " & e.Message, "Simmix", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try
        Return Resultado

    End Function

    ''' <summary>
    ''' Builds a nine-digit seed from the current time and saves it with a new machine id.
    ''' </summary>
    Private Sub GenerarClaves()
        UserInfo.IdPc = Guid.NewGuid.ToString()
        UserInfo.KeySeed = ""
        Dim primes(4) As String
        Dim DateSeed As String

        primes(0) = Format(Now.Second, "00") 'Segundos
        primes(1) = CStr(Now.DayOfWeek()) 'Dia de la semana
        primes(2) = Format(Now.Hour(), "00") 'Hora
        primes(3) = Format(Now.Day(), "00")
        primes(4) = Format(Now.Minute(), "00")

        ' Example: second 07, weekday 3, hour 14, day 25, minute 09 give "073142509".
        DateSeed = String.Concat(primes)

        For i = 0 To 8
            UserInfo.KeySeed = $"{UserInfo.KeySeed}{DateSeed.Substring(i, 1)},"
        Next

        ' The loop leaves 18 characters with a trailing comma; keeping 17 drops it, giving e.g.
        ' "0,7,3,1,4,2,5,0,9".
        UserInfo.KeySeed = UserInfo.KeySeed.Substring(0, 17)

        SaveSetting("Simmix", "Inicio", "KeySeed", UserInfo.KeySeed)
        SaveSetting("Simmix", "Inicio", "Id", UserInfo.IdPc)
    End Sub


End Class
