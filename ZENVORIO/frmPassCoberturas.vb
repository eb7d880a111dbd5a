Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports Instalador
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base
Public Class frmPassCoberturas
    Private _HttpManager As HttpManager = HttpManager.Instance
    ''' <summary>
    ''' Set only by CerrarAplicacion once cleanup has run, so that the second Close call gets
    ''' through FormClosing without being cancelled again.
    ''' </summary>
    Private _cierreCompletado As Boolean = False
    Private Sub frmPass_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' When CerrarAplicacion calls Me.Close after cleanup, this guard lets the close go ahead
        ' without asking again or running cleanup a second time.
        If _cierreCompletado Then Exit Sub

        ' Button2 (Cancel) is the default, so pressing Enter keeps the module open.
        If XtraMessageBox.Show("¿Realmente desea cerrar el módulo de desarrollo de red?", String.Format("{0}", "Simmix"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            e.Cancel = True
            Exit Sub
        End If

        ' The close is cancelled even after OK because the handler cannot await the server call.
        ' CerrarAplicacion runs the asynchronous cleanup and then closes the form itself.
        e.Cancel = True
        Call CerrarAplicacion()

    End Sub
    ''' <summary>
    ''' Previamente al cerrado del programa se borran de la tabla de datos a mapear en bbdd 'SIMMIX' los datos de mapas_semaforos_de_red
    ''' 10/03/2021
    ''' </summary>
    Private Function deleteDatosMapaUsuario() As Task(Of Integer)
        Try


            ' The request body carries only the user's unique id, which picks out the rows the
            ' server endpoint deletes.
            Dim post As New Post(Of String)(Declaraciones.UserInfo.IdUnico)

            ' The task is returned without being awaited. Failures of the request itself surface
            ' where CerrarAplicacion awaits it. The surrounding Catch only rethrows exceptions
            ' raised while the request is being built.
            Return _HttpManager.GetIntegerAsync("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/deleteDatosMapaUsuario", post)

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when no row matches, when IMAGE is NULL, or when Bytes2Image yields Nothing.
    ''' CargarEntorno assigns the result straight to NewLogo.
    ''' </summary>
    Public Function CargarLogo() As Image
        Dim logo As Image = Nothing
        Dim consulta As String
        ' Each user value has its single quotes doubled so it stays inside its quoted literal. The
        ' two tables are joined on brand and product to find the image for this user, product and
        ' database.
        consulta = String.Format("select administracionOnline.dbo.marcasFotosOnlineNEW_HD.* from administracionOnline.dbo.marcasFotosOnlineNEW_HD,administracionOnline.dbo.usrfotosOnlineNEW where idUser='{0}' and Passuser='{1}' and usrfotosOnlineNEW.Product='{2}' and bbDd='{3}' and marcasFotosOnlineNEW_HD.marca=usrfotosOnlineNEW.marca and marcasFotosOnlineNEW_HD.product=usrfotosOnlineNEW.product", _
                                                   Replace(UserInfo.IdUser, "'", "''"), _
                                                   Replace(UserInfo.PassUser, "'", "''"), _
                                                   Replace(UserInfo.Product, "'", "''"), _
                                                   Replace(UserInfo.DataBase, "'", "''"))
        Dim dsFotos As New DataSet
        dsFotos = WebDs.MyReader(consulta, , , , UserInfo.DataBase)
        ' Only the first returned row is used, even if the join matches several.
        If dsFotos.Tables("Table").Rows.Count > 0 Then
            If dsFotos.Tables("Table").Rows(0).Item("IMAGE") IsNot DBNull.Value Then
                ' The IMAGE column is passed to Bytes2Image as its string form, not as a byte
                ' array.
                Dim dynImage As Image = Funciones.Bytes2Image(dsFotos.Tables("Table").Rows(0).Item("IMAGE").ToString)
                If dynImage IsNot Nothing Then
                    logo = dynImage
                End If
            End If
        End If
        Return logo
    End Function
    Private Sub CargarEntorno()
        ' Processes pending window messages so the form can repaint before the logo query blocks
        ' the UI thread.
        Application.DoEvents()

        TxtUsuario.Text = String.Format("{0} {1}", UserInfo.Nombre, UserInfo.Apellidos)
        NewLogo.Image = CargarLogo()
        NewLogo.Visible = True
        ' Relies on versionSIMMIX_COBERTURAS, which FrmPass_Load sets before calling this method;
        ' if it were called earlier, the title would read just "Ver. ".
        Me.Text = "Ver. " + versionSIMMIX_COBERTURAS
        TxtUsuario.Visible = True

    End Sub

    ''' <summary>
    ''' Filled in FrmPass_Load from the file version of the executing assembly.
    ''' </summary>
    Public versionSIMMIX_COBERTURAS As String
    Private m_fetchData As FetchData_Manager

    Private Sub FrmPass_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        m_fetchData = FetchData_Manager.Instance

        AppServicioWebHelper.InicializarProxy(PELRAVEL_Base.Declaraciones.proxy, True, "SIMMIX", Nothing)

        Call Constantes_Entorno.inicializar()

        Dim versionesManager As VersionesManager = VersionesManager.Instance
        Dim entornoInstalacion As New EntornoInstalacionModel
        ' Fills entornoInstalacion with the current installation data for the SIMMIX launcher.
        Call versionesManager.RecuperarInstalacionActual(entornoInstalacion, "SIMMIX", "SIMMIX_LAUNCHER")

        Dim versionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location)
        versionSIMMIX_COBERTURAS = versionInfo.FileVersion

        Dim ctes_entorno As Constantes_Entorno = Constantes_Entorno.Instance

        ' The form stays minimized while it loads and is restored to Normal only at the end of the
        ' second Try block. If that block fails, the form remains minimized.
        Me.WindowState = FormWindowState.Minimized


        Application.DoEvents()

        Try

            ' SaveSetting stores the executable path in the per-user Visual Basic program
            ' settings, under application "Simmix_COBERTURAS" and section "Entorno".
            SaveSetting("Simmix_COBERTURAS", "Entorno", "ExecutablePath_new", Application.ExecutablePath)

            CargarEntorno()

            AppServicioWebHelper.InicializarProxy(PELRAVEL_Base.Declaraciones.proxy, True, "SIMMIX", Nothing)

            ' The network maintenance button needs both AdminRed and mapasMappoint; the maps
            ' button needs only AdminRed.
            NavBtnMantRed.Visible = UserInfo.AdminRed And UserInfo.mapasMappoint
            NavBtnMantRed.Enabled = UserInfo.AdminRed And UserInfo.mapasMappoint
            NavBtnMapas.Visible = UserInfo.AdminRed
            NavBtnMapas.Enabled = UserInfo.AdminRed

            'Recorremos el navegador principal y cambiamos la visibilidad

            If UserInfo.AccesoDesRed Or UserInfo.AccesoVentasSeleccion Then
                ' The development category and its tile are shown when either AccesoDesRed or
                ' AccesoVentasSeleccion is set.
                NavCatDesRed.Visible = True
                NavCatDesRed.Tile.Visible = True
            Else
                NavCatDesRed.Visible = False
                NavCatDesRed.Tile.Visible = False
            End If

            DesarrolloVentas.Tile.Visible = UserInfo.AccesoVentasSeleccion
            DesarrolloVentas.Tile.Enabled = UserInfo.AccesoVentasSeleccion
            With UserInfo
                ' CInt of a Visual Basic Boolean gives -1 for True and 0 for False. For example,
                ' AccesoDesRed = True becomes -1 and shows and enables the analysis tile.
                Select Case CInt(.AccesoDesRed)
                    Case -1

                        DesarrolloAnalisis.Tile.Visible = True
                        DesarrolloAnalisis.Tile.Enabled = True

                    Case 0

                        DesarrolloAnalisis.Tile.Visible = False
                        DesarrolloAnalisis.Tile.Enabled = False

                End Select
            End With

        Catch ex As Exception


            ' A failure while applying the user's permissions shows the message, and then End
            ' stops the process.
            MsgBox(String.Format("Error activando la aplicación.{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Information, "Simmix")
            End


        End Try

        Try
            ' For product "X" this builds "<MyDocuments>\PELRAVEL\SIMMIX\X\temp\".
            ' CerrarAplicacion deletes this whole folder when the module closes.
            PathTemp = String.Format("{0}\PELRAVEL\SIMMIX\{1}\", My.Computer.FileSystem.SpecialDirectories.MyDocuments, UserInfo.Product)

            PathTemp = PathTemp & "temp\"
            If My.Computer.FileSystem.DirectoryExists(PathTemp) = False Then
                My.Computer.FileSystem.CreateDirectory(PathTemp)
            End If

            ' Both separators are read before ChangeCulture switches to es-ES, so they keep the
            ' values of the culture that was active when the app started.
            cultureDecimalSeparator = My.Application.Culture.NumberFormat.CurrencyDecimalSeparator
            cultureMillesSeparator = My.Application.Culture.NumberFormat.NumberGroupSeparator

            My.Application.ChangeCulture("es-ES")

            ' Sets 24-hour long times with no leading zero on the hour, for example 9:05:07.
            My.Application.Culture.DateTimeFormat.LongTimePattern = "H:mm:ss"


            ' Saves the brand icon as "<codMarca>.jpg" inside PathTemp, so the folder has to be
            ' created first.
            Funciones.DescargaIcono(String.Format("D:\inetpub\web\SIMMIX\Iconos\ICONOS ORIGINALES\{0}.jpg", UserInfo.codMarca), String.Format("{0}{1}.jpg", _
                                                    PathTemp, _
                                                    UserInfo.codMarca))

            ' Appends six entries to the shared list on every call. Loading the form twice would
            ' add each channel twice.
            ConstruirCanalesSinExcedente()

            Call ComprobarModelosUsuario()


            ' The map render mode is read from the FetchData_Manager singleton that was obtained
            ' at the start of the load.
            Pruebas.MapRenderMode = m_fetchData.getMapRenderMode()

            Me.WindowState = FormWindowState.Normal

            Call Me.Focus()

        Catch ex As Exception

            MsgBox(String.Format("Error al intentar crear los directorios.{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Information, "Simmix")

        End Try

        ' Timer1 is enabled only after both setup blocks have run. MostrarAdvertencias later turns
        ' it off and on and changes its interval.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' AutoHide is off, so the popup stays until Hide is called. With 20 steps at 20 ms each, the
    ''' animation takes about 400 ms. The palette is copied from the global NUIManager palette so
    ''' the popup matches the rest of the UI.
    ''' </summary>
    Private Shared Sub ShowPopup(ByRef popup As Nevron.UI.WinForm.Controls.NPopupNotify)
        popup.AutoHide = False
        popup.VisibleSpan = 5000
        popup.Opacity = 220
        popup.Animation = Nevron.UI.WinForm.Controls.PopupAnimation.Window
        popup.AnimationDirection = Nevron.UI.WinForm.Controls.PopupAnimationDirection.Up
        popup.VisibleOnMouseOver = True
        popup.FullOpacityOnMouseOver = True
        popup.AnimationInterval = 20
        popup.AnimationSteps = 20
        popup.Palette.Copy(Nevron.UI.WinForm.Controls.NUIManager.Palette)
        popup.Show()
    End Sub
    Sub MostrarAdvertencias(Optional ByRef EstaActualizando As Boolean = False)
        ' Timer1 is off while the status query runs and is turned back on at the end of both the
        ' normal path and the error path.
        Timer1.Enabled = False
        Application.DoEvents()
        Dim dsAdvertencias As DataSet
        Dim vcAreaPopup As String
        Dim imageElement As Nevron.UI.NImageAndTextItem

        m_SkinPopup.OptionsButton = True
        m_SkinPopup.PredefinedStyle = Nevron.UI.WinForm.Controls.PredefinedPopupStyle.WarningHigh
        m_SkinPopup.Font = New Font("Tahoma", 8)
        m_SkinPopup.Caption.Content.Text = "<b><font color='Navy'>" & "Simmix advertencias" & "</font></b><br/>"
        imageElement = m_SkinPopup.Content
        imageElement.Image = ImageList1.Images(1)
        imageElement.ImageSize = New Nevron.GraphicsCore.NSize(32, 32)
        imageElement.TextMargins = New Nevron.UI.NPadding(0, 0, 0, 0)
        imageElement.Text = ""

        ' Cross-joins two subqueries. The result has one row for each estadoBD row that matches
        ' this product and database, each paired with the fecha_HASTA of the most recent update by
        ' Hora_Actualizacion.
        vcAreaPopup = String.Format("select Actualizando,fecha_HASTA from (select Actualizando from administracionOnline.dbo.estadoBD where  PRODUCT='{0}' and BBDD='{1}') c, (select top 1 fecha_HASTA from administracionOnline.dbo.BDactualizaciones where Product='{2}' and BbDd='{3}' order by Hora_Actualizacion desc ) d ", _
                                    Replace(UserInfo.Product, "'", "''"), _
                                    Replace(UserInfo.DataBase, "'", "''"), _
                                    Replace(UserInfo.Product, "'", "''"), _
                                    Replace(UserInfo.DataBase, "'", "''"))

        Try
            dsAdvertencias = New DataSet
            dsAdvertencias = WebDs.MyReader(vcAreaPopup, , , , UserInfo.DataBase)
            If dsAdvertencias.Tables("Table").Rows.Count > 0 Then
                For Comprobar As Integer = 0 To dsAdvertencias.Tables("Table").Rows.Count - 1

                    ' "SI" shows the warning and polls again in 2 minutes (120000 ms); any other
                    ' value hides the popup and waits 10 minutes (600000 ms). When there are
                    ' several rows, the last row sets the interval.
                    If dsAdvertencias.Tables("Table").Rows(Comprobar).Item("Actualizando").ToString = "SI" Then
                        ' Puts a line break before each further message when more than one row
                        ' reports an update in progress.
                        If imageElement.Text <> "" Then
                            imageElement.Text &= vbCrLf
                        End If
                        imageElement.Text &= "<B><font color='Brown'>" & "La base de datos está actualizándose." & "<br></br>" & "<br></br>" & "Por favor, ¡espere!." & "</font></B>"
                        ShowPopup(m_SkinPopup)
                        ' Passed ByRef, so the caller learns that an update is in progress. The
                        ' flag is never reset to False here.
                        EstaActualizando = True
                        Timer1.Interval = 120000
                    Else
                        m_SkinPopup.Hide()
                        Timer1.Interval = 600000
                    End If
                Next
            End If
        Catch ex As Exception
            ' On error the text is replaced rather than appended. The timer is restarted with
            ' whatever interval it already had.
            imageElement.Text = ""
            imageElement.Text = "<B><font color='Brown'>" & "¡Error al acceder a las advertencias!" & "</font></B>"
            ShowPopup(m_SkinPopup)
            Application.DoEvents()
            Timer1.Enabled = True
            Exit Sub
        End Try
        Application.DoEvents()
        Timer1.Enabled = True
    End Sub
    Private Sub ConstruirCanalesSinExcedente()

        ' Six fixed channel names, each made of a one-letter prefix, " | " and the channel name,
        ' added to the shared Declaraciones list.
        Declaraciones.canalesSinExcedentes.Add("E | Automatrículas")
        Declaraciones.canalesSinExcedentes.Add("E | Empresas Detall")
        Declaraciones.canalesSinExcedentes.Add("E | Km.0")
        Declaraciones.canalesSinExcedentes.Add("P | Km.0")
        Declaraciones.canalesSinExcedentes.Add("P | Particular Uso Privado")
        Declaraciones.canalesSinExcedentes.Add("P | Particular Uso Público")

    End Sub

    Private Sub btnCoberturas_Click(sender As Object, e As EventArgs)

        Cursor.Current = Cursors.WaitCursor
        ' The default form instance is disposed after the modal dialog closes, so the next access
        ' to frmCobSeleccion creates a fresh instance.
        frmCobSeleccion.ShowDialog()

        frmCobSeleccion.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnInvasiones_Click(sender As Object, e As EventArgs)
        Cursor.Current = Cursors.WaitCursor
        frmInvasiones.ShowDialog()
        frmInvasiones.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs)

        ' Unlike its sibling handlers, this one never sets the wait cursor; it only resets the
        ' cursor afterwards.
        frmGridCompetencia.ShowDialog()

        frmGridCompetencia.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnSimulaciones_Click(sender As Object, e As EventArgs)
        Cursor.Current = Cursors.WaitCursor
        frmSeleccionRedSimulacion.ShowDialog()
        frmSeleccionRedSimulacion.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub NavBtnVisualizador_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnVisualizador.ElementClick
        Cursor.Current = Cursors.WaitCursor
        ' frmInformesDev is modeless. The first time, it is created minimized and then restored;
        ' after that it is only brought to the front.
        With frmInformesDev
            If .Created = False Then
                .WindowState = FormWindowState.Minimized
                .Show()
                .WindowState = FormWindowState.Normal
            Else
                .Focus()
            End If
        End With

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub VentasCoberturas_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles VentasCoberturas.ElementClick
        Cursor.Current = Cursors.WaitCursor
        frmCobSeleccion.ShowDialog()

        frmCobSeleccion.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub VentasInvasiones_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles VentasInvasiones.ElementClick
        Cursor.Current = Cursors.WaitCursor
        frmInvasiones.ShowDialog()
        frmInvasiones.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub VentasCompetencia_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles VentasCompetencia.ElementClick
        frmGridCompetencia.ShowDialog()

        frmGridCompetencia.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub DesarrolloAnalisis_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles DesarrolloAnalisis.ElementClick
        Cursor.Current = Cursors.WaitCursor
        frmSeleccionRedSimulacion.ShowDialog()
        frmSeleccionRedSimulacion.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub NavBtnMapas_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnMapas.ElementClick
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Opened modeless; any exception from showing the form appears in a message box, and
            ' Finally always restores the cursor.
            frmMapas.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Sub NavBtnMantRed_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnMantRed.ElementClick
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Same pattern as the maps button, but the cursor is reset after the Try block instead
            ' of in a Finally.
            frmRed5.Show()
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Borra temporal (link a mapa users) de la carpeta /SIMMIX/DesarrolloRed
    ''' </summary>
    Private Async Sub CerrarAplicacion()

        '=== Comprueba antes de cerrar aplicación que en bbdd ya no está el registro del usuario en tabla de datos a mapear mapas_semaforos_de_red ===
        Try
            ' The server-side deletion is awaited before the local temp folder is removed. The
            ' outer Finally runs whether or not the deletion succeeds.
            Await deleteDatosMapaUsuario()

            '=== Borra elementos enviados a servidor para mapas usuario (temp file) ===
            If My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                Try
                    ' Deletes PathTemp and everything in it; errors during the deletion are
                    ' ignored so closing continues.
                    My.Computer.FileSystem.DeleteDirectory(PathTemp, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Catch ex As Exception

                End Try
            End If

        Catch sqlEx As SqlClient.SqlException
            ' existe un error grave comprobar IdUnico
            ' aunque al cerrar aplicación explota un error al borrar datos de mapas_semaforos_de_red, tiene que poder cerrarse el menu de datos
        Finally
            ' The flag must be set before Close so that FormClosing returns early instead of
            ' cancelling the close and starting cleanup again.
            _cierreCompletado = True
            Me.Close()
        End Try
    End Sub
End Class
