' Drives the simulation-selection form's market inputs and its three-mode navigation. Each
' navigation element only sets rgOperacion's index and highlights itself. The rgOperacion handler
' then does the real reconfiguration: combos, tab page, parameter groups and form height. The
' market-share box and the brand-sales box are coupled. With chkMarketShare checked, sales are
' derived from volume times share. The brand-sales checkbox handler instead derives share from the
' current labels.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraSplashScreen

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub txtMarketShare_EditValueChanged(sender As Object, e As EventArgs) Handles txtMarketShare.EditValueChanged
        If txtMarketShare.Text <> "" Then
            txtMarketShare.Text = FormatNumber(txtMarketShare.EditValue, 2)
            ' With no current market sales shown there is nothing to derive from, so only the
            ' reformat applies.
            If labelVentasMercadoActual.Text = "" Then
                Exit Sub
            End If
            If labelVentasMercadoActual.Text = "0" Then
                ' Uses a comma decimal separator, matching what FormatNumber produces under a
                ' comma-decimal culture.
                txtMarketShare.Text = "0,00"
                Exit Sub
            End If
            If txtMarketShare.Text = "0,00" Then
                ' A zero share restores the current sales figure instead of computing zero sales.
                txtVentasMercado.EditValue = CDbl(labelVentasMercadoActual.Text)
                Exit Sub
            End If
            If chkMarketShare.Checked = True Then
                ' Sales = volume × share / 100, e.g. volume 50.000 and share 12,50 give 6.250.
                txtVentasMercado.EditValue = CDbl((txtVolumenMercado.EditValue * txtMarketShare.EditValue) / 100)
            End If
        End If
    End Sub

    Private Sub chkVentasMarca_CheckedChanged(sender As Object, e As EventArgs) Handles chkVentasMarca.CheckedChanged

        ' Unchecking brand-sales while market-share mode is already off re-checks it, so the two
        ' boxes cannot both end up off.
        If chkMarketShare.Checked = False Then
            chkVentasMarca.Checked = True
            Exit Sub
        End If

        chkMarketShare.Checked = False
        txtVentasMercado.Enabled = True
        txtMarketShare.Enabled = False
        ' Share = sales × 100 / volume, e.g. sales 6.250 over volume 50.000 gives 12,50, read from
        ' the labels rather than the editable boxes.
        txtMarketShare.Text = FormatNumber(((CDbl(labelVentasMercadoActual.Text) * 100) / CDbl(labelVolumenMercadoActual.Text)), 2)

    End Sub

    Private Sub btnAdminRed_Click(sender As Object, e As EventArgs) Handles btnAdminRed.Click

        ' The empty branch means neither flag does anything, and AdminSeg alone also opens
        ' nothing, since only AdminRed opens frmRed5.
        If Not UserInfo.AdminRed And Not UserInfo.AdminSeg Then

        Else
            If UserInfo.AdminRed Then
                Cursor.Current = Cursors.WaitCursor
                frmRed5.Show()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Opens dir in Internet Explorer from its usual install path. If that start throws, it retries
    ''' with the bare executable name. A second failure shows msjError with the exception text.
    ''' </summary>
    Private Sub InstalarAplicacion(ByVal dir As String, ByVal msjError As String)
        Dim program As String = ""
        Try
            program = "C:\Program Files\Internet Explorer\iexplore.exe"
            Dim as1 As New ProcessStartInfo(program)
            as1.WindowStyle = ProcessWindowStyle.Normal
            Dim ie As New Process
            ie.EnableRaisingEvents = True
            ie.StartInfo = as1

            ' Set after StartInfo is assigned, but on the same object, so the arguments still
            ' reach the started process.
            as1.Arguments = dir

            ie.Start()


        Catch ex As Exception
            Try
                program = "iexplore.exe"
                Dim as1 As New ProcessStartInfo(program)
                as1.WindowStyle = ProcessWindowStyle.Normal
                Dim ie As New Process
                ie.EnableRaisingEvents = True
                ie.StartInfo = as1

                as1.Arguments = dir

                ie.Start()
            Catch ex2 As Exception
                MsgBox(msjError & vbCrLf & "Contacte con Fabrikam." & vbCrLf & ex2.Message, MsgBoxStyle.Information, "Simmix")
            End Try
        End Try
    End Sub

    Private Sub cmbRedesSim_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRedesSim.SelectedIndexChanged
        ' Relies on both combos listing the same entries in the same order, so the parallel item
        ' parsed by CInt matches the visible choice.
        cmbRedesNumSim.SelectedIndex = Me.cmbRedesSim.SelectedIndex
        id_redSim = CInt(cmbRedesNumSim.SelectedItem)

    End Sub

    Private Sub rgOperacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgOperacion.SelectedIndexChanged

        ' Index 0 is the report mode: base network combos are editable, simulation combo and
        ' parameter groups hidden.
        If rgOperacion.SelectedIndex = 0 Then
            cmbRedesSim.Visible = False
            labelRedSimulacion.Visible = False

            cmbRedesNum.Enabled = True
            cmbRedes.Enabled = True
            Me.btnAdminRed.Visible = False

            Dev_TabControl.SelectedTabPage = Dev_TabDashboard
            groupParametros.Visible = False
            groupVariacion.Visible = False

            Me.Height = 570

        ElseIf rgOperacion.SelectedIndex = 2 Then 'comparar redes
            cmbRedesSim.Visible = True
            labelRedSimulacion.Visible = True

            cmbRedesNum.Enabled = False
            cmbRedes.Enabled = False
            Me.btnAdminRed.Visible = True

            Dev_TabControl.SelectedTabPage = Dev_TabTerritorio
            groupParametros.Visible = False
            groupVariacion.Visible = False

            Me.Height = 570

        ElseIf rgOperacion.SelectedIndex = 1 Then
            cmbRedesSim.Visible = True
            labelRedSimulacion.Visible = True

            cmbRedesNum.Enabled = False
            cmbRedes.Enabled = False
            Me.btnAdminRed.Visible = True

            Dev_TabControl.SelectedTabPage = Dev_TabTerritorio
            groupParametros.Visible = True
            groupVariacion.Visible = True

            ' The wait form stays up while cargarValoresMercado runs and is closed right after it
            ' returns.
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            Dim splashManager As SplashScreenManager = SplashScreenManager.Default
            splashManager.SetWaitFormDescription("Recalculando ventas...")
            cargarValoresMercado()
            SplashScreenManager.CloseForm()

            ' Taller than the other modes to fit the parameter and variation groups made visible
            ' above.
            Me.Height = 780


        End If


    End Sub


    Private Sub NavInforme_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavInforme.ElementClick
        ' The rgOperacion handler runs only if the index actually changes, so clicking the
        ' already-active element just re-applies the highlight.
        rgOperacion.SelectedIndex = 0
        NavInforme.Appearance.Options.UseBackColor = True
        NavInforme.Appearance.Options.UseForeColor = True
        NavSimulacion.Appearance.Options.UseBackColor = False
        NavSimulacion.Appearance.Options.UseForeColor = False
        NavComparacion.Appearance.Options.UseBackColor = False
        NavComparacion.Appearance.Options.UseForeColor = False
        Me.Update()
    End Sub

    Private Sub NavSimulacion_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavSimulacion.ElementClick
        rgOperacion.SelectedIndex = 1
        NavInforme.Appearance.Options.UseBackColor = False
        NavInforme.Appearance.Options.UseForeColor = False
        NavSimulacion.Appearance.Options.UseBackColor = True
        NavSimulacion.Appearance.Options.UseForeColor = True
        NavComparacion.Appearance.Options.UseBackColor = False
        NavComparacion.Appearance.Options.UseForeColor = False
        Me.Update()
    End Sub

    Private Sub NavComparacion_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavComparacion.ElementClick
        rgOperacion.SelectedIndex = 2
        NavInforme.Appearance.Options.UseBackColor = False
        NavInforme.Appearance.Options.UseForeColor = False
        NavSimulacion.Appearance.Options.UseBackColor = False
        NavSimulacion.Appearance.Options.UseForeColor = False
        NavComparacion.Appearance.Options.UseBackColor = True
        NavComparacion.Appearance.Options.UseForeColor = True
        Me.Update()
    End Sub


End Class
