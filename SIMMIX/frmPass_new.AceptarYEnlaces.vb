Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Navigation
Imports APP_Launcher

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Intentos de contraseña fallidos tras los que BloquearUsuario bloquea al usuario.
    ''' </summary>
    Private Const MaxIntentosAccesoFallidos As Integer = 3

    ''' <summary>
    ''' El acceso: conexión, bloqueo del usuario, sus permisos y la clave del puesto (CargarGrid), el registro de intentos
    ''' fallidos y, con todo en regla, IniciarAplicacion y los avisos en segundo plano.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        UserInfo.IdUser = txtUser.Text.Trim
        UserInfo.PassUser = txtPassword.Text

        If Not comprobarConexion() Then
            XtraMessageBox.Show("No se ha podido conectar con la Base de Datos." & vbCrLf & "Pruebe a configurar el proxy.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If ComprobarBloqueoUsuario(UserInfo.IdUser, UserInfo.PassUser) Then
            XtraMessageBox.Show("El usuario está bloqueado." & vbCrLf & "Pulse 'Recordar contraseña' para recibirla y desbloquearlo.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim db As String = ""
        Select Case CargarGrid(db)
            Case 0
                If ComprobarAccesoFallido(UserInfo.IdUser) = "IDUSER" Then
                    XtraMessageBox.Show("El usuario no existe.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    UserInfo.intentosAccesoFallidos += 1
                    If UserInfo.intentosAccesoFallidos >= MaxIntentosAccesoFallidos Then
                        BloquearUsuario(UserInfo.IdUser)
                        XtraMessageBox.Show("Contraseña incorrecta." & vbCrLf & "El usuario ha quedado bloqueado.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        XtraMessageBox.Show("Contraseña incorrecta.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            Case 1
                ' CargarGrid muestra el botón de activación cuando la clave del puesto no corresponde a su semilla.
                If NavBtnActivación.Visible Then
                    XtraMessageBox.Show("Necesita la 'clave de puesto' para acceder al SIMMIX." & vbCrLf & "Póngase en contacto con PELRAVEL.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                UserInfo.intentosAccesoFallidos = 0
                IniciarAplicacion(db)
                ' IniciarAplicacion termina en la vista principal (CargarEntorno oculta el acceso) o se detiene antes.
                If Not GrpAcceso.Visible Then
                    Timer10.Enabled = True
                    Timer20.Enabled = True
                    Timer30.Enabled = True
                    Timer40.Enabled = True
                    Timer50.Enabled = True
                End If
        End Select
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' El diseñador lo arranca antes del acceso: el dashboard solo se recarga una vez visible.
        If pcDashboard.Visible Then cargarDashboard()
    End Sub

    Private Sub sbRefreshDash_Click(sender As Object, e As EventArgs) Handles sbRefreshDash.Click
        cargarDashboard()
    End Sub

    Private Sub btnRecordarContraseña_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnRecordarContraseña.ElementClick
        frmRecordarContraseña.ShowDialog(Me)
    End Sub

    Private Sub SegMantenimiento_ElementClick(sender As Object, e As NavElementEventArgs) Handles SegMantenimiento.ElementClick
        Cursor.Current = Cursors.WaitCursor
        frmSegmentacionNew.Show()
        frmSegmentacionNew.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Desarrollo de Red VN: el plug-in de ZENVORIO ("SIMMIX Desarrollo de Red VN"), comprobado e instalado por App_Launcher y lanzado
    ''' con el estado del usuario en cadenas JSON, los miembros que lee su InicioDll.
    ''' </summary>
    Private Sub VNDesarrollo_ElementClick(sender As Object, e As NavElementEventArgs) Handles VNDesarrollo.ElementClick, PVDesarrollo.ElementClick
        Const aplicacion As String = "ZENVORIO"
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim instPath As String = System.IO.Path.GetDirectoryName(GetType(frmPass_new).Assembly.Location)
            APP_Launcher.App_Launcher.ComprobarAplicacion("SIMMIX", aplicacion, instPath, grpProgress)
            Dim dllPath As String = System.IO.Path.Combine(GetSetting("SIMMIX", aplicacion, "Path", instPath), aplicacion & ".exe")

            Dim obj = New With {
                .UserInfo = JsonHelper.JsonConvertSerializeObject(UserInfo),
                .dateUser = JsonHelper.JsonConvertSerializeObject(dateUser),
                .nivelesRed = JsonHelper.JsonConvertSerializeObject(UserInfo.nivelesRed),
                .VarProducto = JsonHelper.JsonConvertSerializeObject(VarProducto),
                .VarTerritorio = JsonHelper.JsonConvertSerializeObject(VarTerritorio),
                .VarCanales = JsonHelper.JsonConvertSerializeObject(VarCanales),
                .VarCubo = JsonHelper.JsonConvertSerializeObject(VarCubo),
                .VarMapas = JsonHelper.JsonConvertSerializeObject(VarMapas),
                .VarConsultas = JsonHelper.JsonConvertSerializeObject(VarConsultas),
                .VarCobertura = JsonHelper.JsonConvertSerializeObject(VarCobertura),
                .VarEficiencia = JsonHelper.JsonConvertSerializeObject(VarEficiencia),
                .VarCompetencias = JsonHelper.JsonConvertSerializeObject(VarCompetencias)
            }

            If Not APP_Launcher.App_Launcher.LaunchAPP(dllPath, "SIMMIX Desarrollo de Red VN", obj) Then
                XtraMessageBox.Show("No se ha encontrado Desarrollo de Red VN.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al abrir Desarrollo de Red VN" & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub sbManualDash_Click(sender As Object, e As EventArgs) Handles sbManualDash.Click
        AbrirEnNavegador(Configuracion.Valor("UrlManualDashboard"))
    End Sub

    Private Sub NavBtnLogo_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavBtnLogo.ElementClick
        AbrirEnNavegador(Configuracion.Valor("UrlWebPELRAVEL"))
    End Sub

    ''' <summary>
    ''' Abre la dirección en el navegador del sistema.
    ''' </summary>
    Private Sub AbrirEnNavegador(url As String)
        Try
            Process.Start(url)
        Catch ex As Exception
            XtraMessageBox.Show("Error al abrir " & url & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
