Imports System.Data.SqlClient

Imports System.Security.Cryptography
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Data

Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports PELRAVEL_Base

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs each time the dashboard viewer rebuilds an item's control. Items are matched by name,
    ''' so a renamed dashboard item falls through every branch and keeps its default behaviour.
    ''' </summary>
    Private Sub DashboardViewer1_DashboardItemControlUpdated(sender As Object, e As DevExpress.DashboardWin.DashboardItemControlEventArgs) Handles DashboardViewer1.DashboardItemControlUpdated
        If e.DashboardItemName.Contains("chartDashboard") Then
            Dim chartControl As DevExpress.XtraCharts.ChartControl = e.ChartControl
            ' OnDataProviderChange makes the chart replay its animation whenever its data source
            ' changes, and Animate() starts it now for the freshly built control.
            chartControl.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.OnDataProviderChange
            chartControl.Animate()
        ElseIf e.DashboardItemName.Contains("pieDashboardItem") Then
            Dim pieControl As DevExpress.XtraCharts.ChartControl = e.ChartControl
            pieControl.AnimationStartMode = DevExpress.XtraCharts.ChartAnimationMode.OnDataProviderChange
            pieControl.Animate()
        ElseIf e.DashboardItemName = "gridDashboardItem1" Then
            Dim gridControl As DevExpress.XtraGrid.GridControl = e.GridControl
            Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = CType(gridControl.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        ElseIf e.DashboardItemName.Contains("choroplethMapDashboardItem") Then
            Dim MapControl As DevExpress.XtraMap.MapControl = e.MapControl
            MapControl.EnableAnimation = True
        End If
    End Sub
    ''' <summary>
    ''' Pressing Enter in the password box submits the login as if the accept button were clicked.
    ''' The KeyEventArgs is passed on as the click's EventArgs.
    ''' </summary>
    Private Sub TEPassword_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyUp
        If e.KeyCode = Keys.Enter Then
            btnAceptar_Click(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' Tells whether the logged-in user has at least one network. It joins Redes_Usuarios to
    ''' Redes_7 on ID_RED for UserInfo.IdUnico and returns True when any row comes back.
    ''' NavBtnInformes_ElementClick uses it to decide whether the report selection form opens.
    ''' </summary>
    Private Function ComprobarRedUsuario() As Boolean

        Try

            Dim Mitabla As New DataSet
            Dim strSQL As String = ""

            strSQL = "Select ru.ID_USER, ru.ID_RED, r.NOMBRE, r.EMPRESA, r.CREATE_DATE, r.LAST_MOD " &
                                 "from Redes_Usuarios ru,  Redes_7 r " &
                                 String.Format("where ru.ID_USER = '{0}' ", UserInfo.IdUnico) &
                                 "and r.ID_RED = ru.ID_RED "

            Mitabla = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            ' Any row counts, and the selected columns are never read.
            If Mitabla.Tables("Table").Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Errors are not turned into False here; they propagate to the caller.
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Applies one fixed look and behaviour to a notification popup and shows it. The popup stays
    ''' up for 5000 ms, slides and fades from the top-left in 20 steps 20 ms apart, and stays fully
    ''' opaque while hovered.
    ''' </summary>
    Private Shared Sub ShowPopup(ByRef popup As Nevron.UI.WinForm.Controls.NPopupNotify)

        popup.AutoHide = False
        popup.VisibleSpan = 5000
        popup.Opacity = 220
        popup.Animation = Nevron.UI.WinForm.Controls.PopupAnimation.SlideAndFade
        popup.AnimationDirection = Nevron.UI.WinForm.Controls.PopupAnimationDirection.TopLeft
        popup.VisibleOnMouseOver = True
        popup.FullOpacityOnMouseOver = True
        popup.AnimationInterval = 20
        popup.AnimationSteps = 20

        ' Use the manager's global pallete		
        popup.Palette.Copy(Nevron.UI.WinForm.Controls.NUIManager.Palette)

        popup.Show()

    End Sub

    ''' <summary>
    ''' Runs one status check chosen by tipoAdvertencia and shows the result as a toast: 10 checks
    ''' the version, 20 the database update, 30 the forecast update, 40 the latest data load and 50
    ''' pending messages; any other value does nothing. Returns True only when check 20 or 30 finds
    ''' an update still running. Every path, including errors, ends by re-enabling Timer1.
    ''' </summary>
    Public Function MostrarAdvertencias(Optional tipoAdvertencia As Integer = 0) As Boolean

        ' DoEvents lets pending paint and input messages run before the blocking database
        ' round-trip.
        Application.DoEvents()

        Dim lanzar As Boolean
        Dim msg As String = ""
        Dim dsAdvertencia As New DataSet
        Dim strSQL As String

        ' lanzar stays False unless case 20 or 30 sets it, so calls for 10, 40 or 50 always return
        ' False.
        lanzar = False

        Try

            Select Case tipoAdvertencia

                Case 10
                    ' Comprobar nueva versión
                    strSQL = "SELECT version FROM administracionOnline.dbo.versiones WHERE app='SIMMIX'"
                    dsAdvertencia = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' Only the first row is read. An empty result makes Rows(0) throw, and the
                    ' call ends in the catch with the generic error toast.
                    Dim nuevaVersion As String = dsAdvertencia.Tables("Table").Rows(0).Item("version").ToString
                    ' comparaVersiones receives the running version and the published one. When it
                    ' returns True, the outdated label is shown and a toast stays up for 120000
                    ' ms, that is, two minutes.
                    If APP_Launcher.App_Launcher.comparaVersiones(Convert.ToString(versionSIMMIX), nuevaVersion) Then
                        msg = String.Format("Hay una nueva versión SIMMIX. Ver. {0} " & vbCrLf &
                                            "Actualice para su correcto funcionamiento.", nuevaVersion)

                        Me.LblNoActualizada.Visible = True

                        DevExpress_Base.Presentacion.AlertManager.Instance.showSimpleMessage("SIMMIX - Nueva versión", msg, 120000)
                        msg = ""
                    End If

                Case 20
                    ' Comprobar si la base de datos está actualizándose
                    strSQL = String.Format("select Actualizando from administracionOnline.dbo.estadoBD where  PRODUCT='{0}' and BBDD='{1}'", UserInfo.Product, UserInfo.DataBase)
                    dsAdvertencia = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' Any value other than exactly "NO" counts as an update in progress.
                    If Not dsAdvertencia.Tables("Table").Rows(0).Item("Actualizando").ToString = "NO" Then
                        msg = "La base de datos está actualizándose. Por favor, ¡espere!."
                        ' The toast lasts as long as Timer20's interval, so each result stays
                        ' visible until about the next tick.
                        DevExpress_Base.Presentacion.AlertManager.Instance.showSimpleMessage("SIMMIX - Matriculaciones", msg, Me.Timer20.Interval)
                        msg = ""
                        lanzar = True
                    End If


                Case 30
                    ' Comprobar si las previsiones se están actualizándo
                    strSQL = String.Format("select ActualizandoPrev from administracionOnline.dbo.estadoBD where  PRODUCT='{0}' and BBDD='{1}'", UserInfo.Product, UserInfo.DataBase)
                    dsAdvertencia = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' Both conditions are evaluated because the code uses And, not AndAlso. The
                    ' alert needs the forecast flag to differ from "NO" and the user to have
                    ' forecast access.
                    If Not dsAdvertencia.Tables("Table").Rows(0).Item("ActualizandoPrev").ToString = "NO" And UserInfo.accesoPrevisiones Then
                        msg = "Las previsiones están actualizándose. Por favor, ¡espere!."
                        DevExpress_Base.Presentacion.AlertManager.Instance.showSimpleMessage("SIMMIX - Previsiones", msg, Me.Timer30.Interval)
                        msg = ""
                        lanzar = True
                    End If

                Case 40
                    ' Comprobar la última actualización realizada
                    strSQL = String.Format("select top 1 fecha_HASTA,DateDiff(MINUTE,Hora_Actualizacion,getdate()) as DifMinutos from administracionOnline.dbo.BDactualizaciones where Product='{0}' and BbDd='{1}' order by Hora_Actualizacion desc ", UserInfo.Product, UserInfo.DataBase)
                    dsAdvertencia = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' Nothing changes unless the server reports data newer than the user's current
                    ' date. In that case dateUser is refreshed through GetDateUser, the "Datos
                    ' hasta" label is rewritten and, if the selection form exists, its bar caption
                    ' is synced to the same text.
                    If dateUser.DateDataUser < dsAdvertencia.Tables("Table").Rows(0)("fecha_HASTA") Then
                        GetDateUser(CStr(dsAdvertencia.Tables("Table").Rows(0)("fecha_HASTA")), UserInfo.tipoContrato)
                        lcDatosHasta.Text = "Datos hasta:       " & Convert.ToDateTime(dsAdvertencia.Tables(0).Rows(0)("fecha_HASTA").ToString).ToShortDateString
                        If frmSeleccion_new.Created Then frmSeleccion_new.BarDataUntil.Caption = Me.lcDatosHasta.Text
                        ' ULTIMA ACTUALIZACION HACE MENOS DE 10 minutos, lanzará alerta
                        If dsAdvertencia.Tables("Table").Rows(0).Item("DifMinutos") < 10 Then
                            msg = "Datos actualizados hasta: " & Convert.ToDateTime(dsAdvertencia.Tables(0).Rows(0)("fecha_HASTA").ToString).ToShortDateString
                            DevExpress_Base.Presentacion.AlertManager.Instance.showSimpleMessage("SIMMIX - Actualización", msg, Me.Timer40.Interval)
                        End If
                        msg = ""
                    End If

                Case 50
                    ' Mensajes de proceso
                    strSQL = String.Format("select message from administracionOnline.dbo.simmexMessagesProduct where  PRODUCT='{0}' and BBDD='{1}' and fechaFin>getdate() order by pos", UserInfo.Product, UserInfo.DataBase)
                    dsAdvertencia = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' Each row becomes its own toast, and each one uses Timer50's interval as its
                    ' duration.
                    For i As Integer = 0 To dsAdvertencia.Tables("Table").Rows.Count - 1
                        msg = dsAdvertencia.Tables("Table").Rows(i).Item("message").ToString

                        DevExpress_Base.Presentacion.AlertManager.Instance.showSimpleMessage("SIMMIX - Información", msg, Me.Timer50.Interval)
                        msg = ""
                    Next

                Case Else

            End Select

        Catch ex As Exception
            ' Any failure in the checks, such as an empty result set, shows one generic toast.
            ' lanzar keeps whatever value it had, so the caller sees False unless the alert had
            ' already been raised.
            DevExpress_Base.Presentacion.AlertManager.Instance.showSimpleMessage("SIMMIX", "¡Error mostrando advertencias!")
            msg = ""
            Application.DoEvents()
            ' Timer1 is re-enabled on the error path too, mirroring the normal exit below.
            Me.Timer1.Enabled = True
            Return lanzar
        End Try

        Application.DoEvents()
        Me.Timer1.Enabled = True

        Return lanzar


    End Function
    ''' <summary>
    ''' Timers 10 through 40 run their check only when UserInfo.OpcionAdvertencias is set, and the
    ''' return value is ignored.
    ''' </summary>
    Private Sub Timer10_Tick(sender As System.Object, e As System.EventArgs) Handles Timer10.Tick
        If UserInfo.OpcionAdvertencias Then MostrarAdvertencias(10)
        Application.DoEvents()

    End Sub

    Private Sub Timer20_Tick(sender As Object, e As EventArgs) Handles Timer20.Tick
        If UserInfo.OpcionAdvertencias Then MostrarAdvertencias(20)
        Application.DoEvents()

    End Sub

    Private Sub Timer30_Tick(sender As Object, e As EventArgs) Handles Timer30.Tick
        If UserInfo.OpcionAdvertencias Then MostrarAdvertencias(30)
        Application.DoEvents()

    End Sub

    Private Sub Timer40_Tick(sender As Object, e As EventArgs) Handles Timer40.Tick
        If UserInfo.OpcionAdvertencias Then MostrarAdvertencias(40)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Unlike the other four timers, the message check runs regardless of
    ''' UserInfo.OpcionAdvertencias.
    ''' </summary>
    Private Sub Timer50_Tick(sender As System.Object, e As System.EventArgs) Handles Timer50.Tick
        MostrarAdvertencias(50)
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Opens dir in Internet Explorer, first through its usual install path. If that start fails,
    ''' it retries with the bare executable name so the system search path is used. If both fail, it
    ''' shows msjError followed by the exception text.
    ''' </summary>
    Private Sub InstalarAplicacion(ByVal dir As String, ByVal msjError As String)
        Dim AplicacionEnRemoto As String = ""

        Try
            AplicacionEnRemoto = "C:\Program Files\Internet Explorer\iexplore.exe"

            Dim procResources As New ProcessStartInfo(AplicacionEnRemoto)
            procResources.WindowStyle = ProcessWindowStyle.Normal
            Dim myProcess As New Process()
            myProcess.EnableRaisingEvents = True
            myProcess.StartInfo = procResources
            ' Arguments is set on the same ProcessStartInfo object already assigned to StartInfo,
            ' so it still applies when Start runs.
            procResources.Arguments = dir

            myProcess.Start()

        Catch ex As Exception

            Try

                AplicacionEnRemoto = "iexplore.exe"

                Dim procResources As New ProcessStartInfo(AplicacionEnRemoto)
                procResources.WindowStyle = ProcessWindowStyle.Normal
                Dim myProcess As New Process()
                myProcess.EnableRaisingEvents = True
                myProcess.StartInfo = procResources
                procResources.Arguments = dir

                myProcess.Start()

            Catch ex5 As Exception

                MsgBox(String.Format("{0}{1}Contacte con Brenlow.{1}{2}", msjError, vbCrLf, ex5.Message), vbInformation + vbOKOnly, "Simmix")

            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Shows the activation form topmost and passes it the key values from UserInfo.KeyNeed and
    ''' UserInfo.KeySeed.
    ''' </summary>
    Private Sub NavBtnActivación_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnActivación.ElementClick
        With frmActivacion
            ' MANTENER EN PRIMER PLANO
            .TopMost = True

            .P_keyReg = UserInfo.KeyNeed
            .p_keySeed = UserInfo.KeySeed

            Dim m As Rectangle = Me.RectangleToScreen(Me.ClientRectangle)
            Dim leftPos As Integer = m.Left + 10
            Dim ToPos As Integer = m.Top + 40
            .StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            ' The form is shown minimized, moved, then restored, so it appears at the explicit
            ' location rather than where CenterParent would put it. The location is 10 px right
            ' and 40 px down from this form's client top-left; a client area at screen (200,100)
            ' gives (210,140).
            .WindowState = FormWindowState.Minimized
            .Show()
            .Location = New Point(leftPos, ToPos)
            .WindowState = FormWindowState.Normal
            .Focus()
        End With
    End Sub

    Private Sub NavBtnProxy_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnProxy.ElementClick
        With frmProxy


            Dim m As Rectangle = Me.RectangleToScreen(Me.ClientRectangle)
            ' Right-aligns the proxy form with this form's client area. For example, client left
            ' 100 and width 800 with a 300-wide proxy form gives leftPos 600.
            Dim leftPos As Integer = m.Left + m.Width - .Width
            Dim ToPos As Integer = m.Top + 40
            .StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            .WindowState = FormWindowState.Minimized
            .Show()
            .Location = New Point(leftPos, ToPos)
            .WindowState = FormWindowState.Normal
            .Focus()


        End With
    End Sub

    Private Sub NavBtnInformes_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnInformes.ElementClick

        Cursor.Current = Cursors.WaitCursor

        ' The report selector opens only when ComprobarRedUsuario finds a network for the user.
        ' Otherwise the user is told to assign one first.
        Dim tieneRed As Boolean = ComprobarRedUsuario()

        If tieneRed Then

            frmSeleccion_new.Show()
            frmSeleccion_new.Focus()

        Else

            DevExpress.XtraEditors.XtraMessageBox.Show(Me, "Su usuario no tiene ninguna red asignada." & vbCrLf & "Por favor, vaya a la pantalla de RED y asigne una a su usuario.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub NavBtnVisualizador_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnVisualizador.ElementClick
        Cursor.Current = Cursors.WaitCursor
        With frmInformesDev
            ' A form that has not been created yet is shown. An existing one is minimized and
            ' restored to bring it back to the front.
            If Not .Created Then
                .Show()
            Else
                .WindowState = FormWindowState.Minimized
                .WindowState = FormWindowState.Normal
                .Focus()
            End If
        End With
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shared by the network button and two consult entries. It does nothing unless UserInfo.redes
    ''' is True.
    ''' </summary>
    Private Sub NavBtnRed_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnRed.ElementClick, VNConsultar.ElementClick, PVConsultar.ElementClick
        If UserInfo.redes Then
            ' Pb2's vertical offset depends on the UI theme: 6 for Metropolis, 0 for VS2010 and 2
            ' for any other theme.
            If UserInfo.Tema = "Metropolis" Then
                Me.Pb2.Top = 6
            ElseIf UserInfo.Tema = "VS2010" Then
                Me.Pb2.Top = 0
            Else
                Me.Pb2.Top = 2
            End If

            Cursor.Current = Cursors.WaitCursor
            frmRed_Usuario.Show()
            frmRed_Usuario.Focus()
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub NavBtnSegmentacion_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnSegmentacion.ElementClick, SegConsultar.ElementClick
        If UserInfo.Tema = "Metropolis" Then
            Me.Pb2.Top = 6
        ElseIf UserInfo.Tema = "VS2010" Then
            Me.Pb2.Top = 0
        Else
            Me.Pb2.Top = 2
        End If

        Cursor.Current = Cursors.WaitCursor
        frmSegmentacion2.Show()
        frmSegmentacion2.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub NavBtnOpciones_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnOpciones.ElementClick
        Try
            If UserInfo.Tema = "Metropolis" Then
                Me.Pb2.Top = 6
            ElseIf UserInfo.Tema = "VS2010" Then
                Me.Pb2.Top = 0
            Else
                Me.Pb2.Top = 2
            End If

            ' The options dialog is modal and is disposed after it closes, so the next access to
            ' the frmOpciones default instance builds a fresh form.
            With frmOpciones
                .StartPosition = FormStartPosition.CenterParent
                .ShowDialog(Me)
                .Dispose()
            End With
            Application.DoEvents()
        Catch r As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbCrLf, r.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NavBtnUsuario_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavBtnUsuario.ElementClick
        Cursor.Current = Cursors.WaitCursor
        With frmInforUsuario
            .ShowDialog(Me)
            frmInforUsuario.Focus()
        End With
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True when usrPasswordsBloqueados has any row for the user. A query error also
    ''' returns True, so a failed check counts as blocked. Single quotes in the ID are doubled
    ''' before it goes into the SQL text.
    ''' </summary>
    Private Function ComprobarBloqueoUsuario(ByVal user As String, ByVal pass As String) As Boolean

        Try

            ComprobarBloqueoUsuario = False
            Dim strSQL As String = "SELECT * FROM administracionOnline.dbo.usrPasswordsBloqueados where IdUser='" & Replace(user, "'", "''") & "'"
            Dim Mitabla As New DataSet

            Mitabla = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            If Mitabla.Tables("Table").Rows.Count = 0 Then
                'seguimos
                ComprobarBloqueoUsuario = False
            Else
                ComprobarBloqueoUsuario = True
            End If

        Catch ex As Exception
            ComprobarBloqueoUsuario = True
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Returns "PASSUSER" when the ID exists in NewPermisos. It returns "IDUSER" when the ID does
    ''' not exist or the query fails, which lets the caller tell an unknown user from a wrong
    ''' password.
    ''' </summary>
    Private Function ComprobarAccesoFallido(ByVal user As String) As String

        Try
            ComprobarAccesoFallido = "IDUSER"
            Dim strSQL As String = "SELECT * FROM administracionOnline.dbo.NewPermisos where IdUser='" & Replace(user, "'", "''") & "'"
            Dim Mitabla As New DataSet

            Mitabla = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            If Mitabla.Tables("Table").Rows.Count = 0 Then
                ComprobarAccesoFallido = "IDUSER"
            Else
                ComprobarAccesoFallido = "PASSUSER"
            End If
        Catch ex As Exception
            ComprobarAccesoFallido = "IDUSER"
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function


    ''' <summary>
    ''' Records a block by copying the user's ID and password from NewPermisos into
    ''' usrPasswordsBloqueados, with an empty IP and the current server time. An unknown ID inserts
    ''' nothing. This is the row ComprobarBloqueoUsuario looks for.
    ''' </summary>
    Private Sub BloquearUsuario(ByVal user As String)

        Try
            Dim strSQL As String = "insert into administracionOnline.dbo.usrPasswordsBloqueados  SELECT iduser,PassUser,'' as IP,getdate() FROM administracionOnline.dbo.NewPermisos where IdUser='" & Replace(user, "'", "''") & "'"
            Dim Mitabla As New DataSet

            ' The second argument is False here, unlike in the reading queries, and the result is
            ' discarded.
            Call WebDs.MyReader(strSQL, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error{0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Probes the administracionOnline database with a one-row query. False comes only from an
    ''' exception, so the result tells whether the query could run at all.
    ''' </summary>
    Private Function comprobarConexion() As Boolean

        Try

            comprobarConexion = False
            Dim strSQL As String = "SELECT top 1 * FROM administracionOnline.dbo.territorio_7"
            Dim Mitabla As New DataSet

            Mitabla = WebDs.MyReader(strSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", "administracionOnline")

            If Mitabla.Tables("Table").Rows.Count >= 0 Then
                comprobarConexion = True
            End If

        Catch ex As Exception
            comprobarConexion = False
        End Try

    End Function

End Class
