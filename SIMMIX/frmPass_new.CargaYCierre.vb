Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmPass_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If XtraMessageBox.Show("¿Realmente desea cerrar la aplicación?",
                               $"Simmix  Ver. {versionSIMMIX}       ",
                               MessageBoxButtons.OKCancel,
                               MessageBoxIcon.Information,
                               MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If
        CerrarAplicacion()
    End Sub
    '' Cierra por completo el Simmix.
    Public Sub CerrarAplicacion()

        If My.Computer.FileSystem.DirectoryExists(PathTemp) Then
            My.Computer.FileSystem.DeleteDirectory(PathTemp, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If

        Try
            'actualizamos la tabla superiorr de accesosOnline, registrando el momento de la desconexión
            Dim aux() As String = Split(UserInfo.KeySeed, ",")
            Dim keyCalculada As Integer = CInt(((CInt(aux(0)) + CInt(aux(2)) + CInt(aux(4))) *
                                                (CInt(aux(1)) + CInt(aux(3)) + CInt(aux(5))) *
                                                (CInt(aux(6)) + CInt(aux(7)) + CInt(aux(8)))) ^ 2)

            If UserInfo.KeyNeed = keyCalculada Then
                '' Borramos los datos del mapa de la marca y la provincia.
                MyReader($"delete from  administracionOnline.dbo.usrMapaMarca where idunico='{UserInfo.IdUnico}' and producto='{UserInfo.Product}'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)
                MyReader($"delete from  administracionOnline.dbo.usrMapaProvincia where idunico='{UserInfo.IdUnico}' and producto='{UserInfo.Product}'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)

                '' Marcamos la hora de desconexión.
                MyReader($"Update administracionOnline.dbo.accesosOnlineNew set disconnectdatetime=getdate() where iduser='{UserInfo.IdUser}' and bbdd='{UserInfo.DataBase}' and PassUser='{UserInfo.PassUser}' and KeySeed='{UserInfo.KeySeed}' and IdUnico='{UserInfo.IdPc}' and AccessDateTime='{UserInfo.AccessDateTime}' and Product='{UserInfo.Product}'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)
            End If
        Catch err As SqlException
        End Try

        End

    End Sub

    Private Sub FrmPass_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            AppServicioWebHelper.InicializarProxy(proxy, True, "SIMMIX", Nothing)
            Constantes_Entorno.inicializar()

            Dim versionesManager = Instalador.VersionesManager.Instance

            Dim entornoInstalacion As New Instalador.EntornoInstalacionModel

            versionesManager.RecuperarInstalacionActual(entornoInstalacion, "SIMMIX", "SIMMIX_LAUNCHER")


            '' Formateamos la versión del SIMMIX.
            Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
            versionSIMMIX = versionInfo.FileVersion

            Me.Text += " v. " & versionSIMMIX

            lblVersion.Text = "v. " & versionSIMMIX
            lblVersion.Visible = True


            '' Desabilitamos el acceso al Dashboard a la derecha.
            pcDashboard.Visible = False
            pcInfo.Visible = False

            '' Y cambiamos el tamaño de la ventana principal para ver sólo a la izq.
            Size = New Point(450, 368)
            GrpAcceso.Location = New Point(0, 0)


            lblVer.Text = "" & "Ver. " & versionSIMMIX & ""

            Dim ds As DataSet
            '' Creamos el directorio de trabajo para el usuario.
            Try
                cultureDecimalSeparator = My.Application.Culture.NumberFormat.CurrencyDecimalSeparator
                cultureMillesSeparator = My.Application.Culture.NumberFormat.NumberGroupSeparator

                My.Application.ChangeCulture("es-ES")
                My.Application.Culture.DateTimeFormat.LongTimePattern = "H:mm:ss"

                txtUser.Focus()
                txtUser.Select()


                Path = My.Computer.FileSystem.SpecialDirectories.MyDocuments & $"\PELRAVEL\{UserInfo.Product}\"
                If Not My.Computer.FileSystem.DirectoryExists(Path) Then
                    '' Pues lo creamos ahora mismo.
                    My.Computer.FileSystem.CreateDirectory(Path)
                End If
            Catch ex As Exception
                MsgBox($"Error al intentar crear el directorio PELRAVEL.{vbNewLine}{ex.Message}", MsgBoxStyle.Information, "Simmix")
            End Try
            '' Necesitamos cojer los parámetros de la máquina para enviarlos solamente.
            Randomize()
            UserInfo.KeySeed = GetSetting("Simmix", "Inicio", "KeySeed", "0,0,0,0,0,0,0,0,0")
            If UserInfo.KeySeed = "0,0,0,0,0,0,0,0,0" Then
                GenerarClaves()
            End If

            UserInfo.IdPc = GetSetting("Simmix", "Inicio", "Id", "")
            UserInfo.KeySeed = GetSetting("Simmix", "Inicio", "KeySeed", "")

            '' Calculamos la KeyNeed.
            ds = New DataSet
            ds = MyReader($"Select * from administracionOnline.dbo.usrkeysOnline where keyseed='{UserInfo.KeySeed}'  and idPc='{UserInfo.IdPc}'", True, "Pd37Gs5h", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                UserInfo.KeyNeed = ds.Tables("Table").Rows(0).Item("KeyNeed")
            Else
                '' No lo encuentra, luego está asignado.
                UserInfo.KeyNeed = 0
            End If


            '' Comprobamos que la KeyNeed corresponde a la KeySeed del equipo.
            Dim aux() As String = Split(UserInfo.KeySeed, ",")
            If CDbl(CStr(((CInt(aux(0)) + CInt(aux(2)) + CInt(aux(4))) * (CInt(aux(1)) + CInt(aux(3)) + CInt(aux(5))) * (CInt(aux(6)) + CInt(aux(7)) + CInt(aux(8)))) ^ 2)) <> UserInfo.KeyNeed Then
                '' la keyseed que hay ahora en el registro no corresponde a la keyneed registrada.
                '' por lo tanto no es el iduser correcto, o le han dado de baja el producto en la aplicacion
                NavBtnActivación.Enabled = False
                NavBtnActivación.Visible = False

                txtUser.Enabled = True
                txtPassword.Enabled = True
                btnAceptar.Enabled = True

                txtUser.Focus()
                Application.DoEvents()
                Exit Sub
            End If

            NavBtnActivación.Visible = False ' solo admin !!!!

            txtUser.Enabled = True
            txtPassword.Enabled = True
            btnAceptar.Enabled = True

            txtUser.Focus()
            Application.DoEvents()

            If Environment.GetCommandLineArgs.Count = 3 Then
                txtUser.Text = Environment.GetCommandLineArgs(1)
                txtPassword.Text = Environment.GetCommandLineArgs(2)
                accesoInterno = True
                btnAceptar_Click(sender, e)
            End If

        Catch ex As Exception
            XtraMessageBox.Show($"Error al intentar conectar con la Base de Datos.{vbNewLine}Pruebe a configurar el proxy.{ex.Message}.", "Simmix",
                           MessageBoxButtons.OK,
                           MessageBoxIcon.Warning)
            NavBtnActivación.Enabled = False
            NavBtnActivación.Visible = False


        End Try

    End Sub

End Class
