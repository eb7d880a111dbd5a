' Handles the toolbar events that choose a time range and launch the population report. The
' population button runs a chain of checks (warnings, regions, time range, cube dimensions and
' measures, denied dimensions), and every exit path re-enables the button and closes the progress
' overlay. When exportConsulta.Carpeta is not empty, most failed checks end the handler with no
' message box. When all checks pass, it decides whether the loaded query can be reused, fills
' province filters, builds the cube synchronously and shows frmGridPoblacion modally. The other
' handlers switch between forecast and registration dates, keep the period shortcuts mutually
' exclusive using cargandoFechas as a guard, and reset the territory lists when Dev_LstAM changes.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils
Imports NorraNix

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    'Exportaciones

    Private Sub BarCheckItem1_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles chkPrevisiones.CheckedChanged
        ' Checking switches to forecast dates and clears every period shortcut; unchecking reloads
        ' registration dates and reselects the period for the user type. isPrevisiones records
        ' which mode is active.
        If chkPrevisiones.Checked = True Then
            chkPrevisiones.Glyph = My.Resources.PRcheckicon
            CargarFechasPrevisiones()
            BarMesCurso.Checked = False
            BarMesCerrado.Checked = False
            BarAñoCerrado.Checked = False
            BarAñoCurso.Checked = False
            BarAñoMovil.Checked = False
            isPrevisiones = True
        Else
            chkPrevisiones.Glyph = My.Resources.pricon
            CargarFechasMatriculaciones()
            SeleccionarFechaPorTipoUser()
            isPrevisiones = False
        End If

    End Sub

#Region "Poblacion"
    ''' <summary>
    ''' Validates the selection step by step and builds the population cube, opening its grid only
    ''' when every check passes.
    ''' </summary>
    Private Sub btnPob_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnPob.ItemClick
        Dim ProgressPanel1 As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        ' The overlay handle must be closed on every exit path below, or the overlay stays on top
        ' of the form.
        ProgressPanel1 = ShowProgressPanel(Me)
        informe = "Población"
        Cursor.Current = Cursors.WaitCursor
        btnPob.Enabled = False
        UserInfo.NumReg = Nothing
        ' A True result from MostrarAdvertencias(20) cancels the report before any selection is
        ' checked.
        If frmPass_new.MostrarAdvertencias(20) Then
            btnPob.Enabled = True
            CloseProgressPanel(ProgressPanel1)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' Lets the overlay and the disabled button repaint before the slower checks run.
        Application.DoEvents()

        '------------------------------------
        '   Comprobar_Region
        If ComprobarRegionesSeleccion() Then
            ' With an export folder set, a failed region check exits without asking. Otherwise the
            ' user can answer Yes to continue anyway.
            If exportConsulta.Carpeta <> "" Then
                btnPob.Enabled = True
                CloseProgressPanel(ProgressPanel1)
                Exit Sub
            Else
                If XtraMessageBox.Show("No hay ninguna region seleccionada, compruebe la seleccion", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    btnPob.Enabled = True
                    CloseProgressPanel(ProgressPanel1)
                    Exit Sub
                End If
            End If
        End If

        ' Overlapping regions are only a warning. With an export folder set, the handler continues
        ' without asking.
        If ComprobarRegiones() Then
            If exportConsulta.Carpeta <> "" Then
            Else
                If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    btnPob.Enabled = True
                    CloseProgressPanel(ProgressPanel1)
                    Exit Sub
                End If
            End If
        End If

        ' Both grouping strings are cleared before the Comprobar calls; agrTerritorio is tested
        ' again before the province list is built.
        agrProducto = ""

        agrTerritorio = ""
        ComprobarAgrupadosProducto()
        ComprobarAgrupadosTerritorio()

        Application.DoEvents()

        'select si se ha hecho clic desde el botón incremento o no. Esto es para determinar si hay que 
        'comprobar las fechas antes de crear los informes (False - cuando queremos incremento / True - Cuando no queremos comprobarlas)
        esBtnIncremento = False

        'comprobamos la selección de tiempo

        Dim fec1 As New Fecha
        Dim fec2 As New Fecha

        ' Or evaluates all four counts; any empty year or month list stops the report.
        If Dev_LstAñoDesde.SelectedItems.Count = 0 Or Dev_LstAñoHasta.SelectedItems.Count = 0 Or Dev_LstMesDesde.SelectedItems.Count = 0 Or Dev_LstMesHasta.SelectedItems.Count = 0 Then
            ' When exporting, the Else branch only tidies up. Everything after it sits in the
            ' outer Else, so the handler ends without a report.
            If exportConsulta.Carpeta = "" Then
                XtraMessageBox.Show("Falta alguna selección de tiempo", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnPob.Enabled = True
                CloseProgressPanel(ProgressPanel1)
                Exit Sub
            Else
                btnPob.Enabled = True
                CloseProgressPanel(ProgressPanel1)
            End If
        Else
            'Comprobar fechas
            'Cogeremos el formato amercian de la fecha y comprobaremos que la fecha final sea mayor o igual que la inicial.
            fec1.strDate = "#01/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "/" & Dev_LstAñoDesde.SelectedItem.ToString & "#"
            ' Day 28 is used for the end date because every month has it. For example, Febrero
            ' 2023 gives 28/02/2023 and "2023-02-28".
            fec2.strDate = "#28/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "/" & Dev_LstAñoHasta.SelectedItem.ToString & "#"
            fec1.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "-" & "01"
            fec2.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "-" & "28"

            ' Convert.ToInt32 throws if NumeroDesdeMes returns text that is not a number.
            Dim fecha1oct As New Date(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
            Dim fecha2oct As New Date(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 28)

            ' For example, Desde Marzo 2023 and Hasta Febrero 2023 compares 1 Mar with 28 Feb and
            ' is rejected. The same month on both sides compares the 1st with the 28th and passes.
            If fecha1oct > fecha2oct Then
                If exportConsulta.Carpeta = "" Then
                    btnPob.Enabled = True
                    XtraMessageBox.Show("Compruebe que la fecha final es mayor o igual que la fecha inicial", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    CloseProgressPanel(ProgressPanel1)
                    Exit Sub
                Else
                    btnPob.Enabled = True
                    CloseProgressPanel(ProgressPanel1)
                End If
            Else
                '---------------------------
                '   Comprobar Cubo
                ComprobarCubo()
                Application.DoEvents()
                ' VarCubo is read after ComprobarCubo. An empty vertical string means no dimension
                ' was placed in 'Vertical'.
                If VarCubo.VarCuboV = "" Then
                    If exportConsulta.Carpeta = "" Then
                        XtraMessageBox.Show("Tiene que haber al menos una dimensión en 'Vertical'", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        btnPob.Enabled = True
                        CloseProgressPanel(ProgressPanel1)
                        Exit Sub
                    Else
                        btnPob.Enabled = True
                        CloseProgressPanel(ProgressPanel1)
                    End If
                ElseIf VarCubo.VarCuboM = "" Then
                    If exportConsulta.Carpeta = "" Then
                        XtraMessageBox.Show("Tiene que haber al menos una medida.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        btnPob.Enabled = True
                        CloseProgressPanel(ProgressPanel1)
                        Exit Sub
                    Else
                        btnPob.Enabled = True
                        CloseProgressPanel(ProgressPanel1)
                    End If
                Else
                    '---------------------------
                    '   Comprobar Selector
                    ComprobarSelectores()
                    ' ComprobarCubo runs again after ComprobarSelectores, so the cube strings
                    ' compared below reflect the selectors just checked.
                    ComprobarCubo()
                    ComprobarFechas()

                    ' The footer starts from these four date parts, in this order: month from,
                    ' year from, month to, year to.
                    Dim listaFechas As New List(Of String)
                    'Fecha de la consulta
                    listaFechas.Add(Dev_LstMesDesde.SelectedItem.ToString)
                    listaFechas.Add(Dev_LstAñoDesde.SelectedItem.ToString)
                    listaFechas.Add(Dev_LstMesHasta.SelectedItem.ToString)
                    listaFechas.Add(Dev_LstAñoHasta.SelectedItem.ToString)

                    ' The data-load date is added only when the end period equals the user's last
                    ' available month and year. The footer then differs from one built for an
                    ' earlier end.
                    If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                        listaFechas.Add(dateUser.DateDataUser) 'Fecha de cargar los datos
                    End If
                    filtrosConsultaActual = CrearFooter(listaFechas)

                    '   OJO: si hay algún filtro diferente, no se creará el informe, ya que tiene que crear la variable "filtrosUltimaConsulta"
                    If filtrosConsultaActual = filtrosConsultaCargada AndAlso VarCubo.VarCuboV = varV_consultaCargada AndAlso VarCubo.VarCuboM = varM_consultaCargada AndAlso VarCubo.VarCuboH = varH_consultaCargada AndAlso VarCubo.VarCuboF = varF_consultaCargada Then
                        ' The loaded query is reused only when the footer and all four cube
                        ' strings (V, M, H, F) match it. Otherwise the stored cube strings are
                        ' cleared, so later comparisons fail until a query is loaded again.
                        ultimaConsulta = consultaCargada
                        filtrosUltimaConsulta = filtrosConsultaCargada
                    Else
                        ultimaConsulta = ""
                        filtrosUltimaConsulta = filtrosConsultaActual
                        varV_consultaCargada = ""
                        varM_consultaCargada = ""
                        varH_consultaCargada = ""
                        varF_consultaCargada = ""
                    End If
                    ' With no territorial grouping, no province chosen and a geographic selection,
                    ' every listed province becomes the filter.
                    If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                        For i As Integer = 0 To Dev_LstProvincia.Items.Count - 1
                            ' Each item's code is the text before " | ". InStr is 1-based, so
                            ' InStr-1 is the code length. Prepending reverses the order: items "08
                            ' | A" and "28 | B" give "'28','08',".
                            VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString().Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                        Next
                        If VarTerritorio.Var_Provincia <> "" Then
                            ' Drops the trailing comma, so the example becomes "'28','08'". Both
                            ' WHERE fragments end in "and", so another condition must follow them.
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            VarConsultas.WhereT = " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                            VarConsultas.WhereM = " idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        End If
                    End If
                    VarConsultas.SenderName = BarMenuEfectividad.Name
                    ' This applies only to users restricted to some provinces. If the selection is
                    ' non-geographic and has no territorial filter at all (region "00"), Saltar is
                    ' set.
                    If Not UserInfo.todasProvincias Then
                        If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                            VarConsultas.Saltar = True
                        End If
                        ' If Saltar is still False, the province list is built the same way as
                        ' above, but WhereT and WhereM are left unchanged.
                        If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False Then
                            If VarTerritorio.Var_Provincia = "" Then
                                For i As Integer = 0 To Dev_LstProvincia.Items.Count - 1
                                    VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString().Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                                Next
                                If VarTerritorio.Var_Provincia <> "" Then
                                    VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                                End If
                            End If
                        End If
                    End If

                    Dim nombreDimensionDenegada = ""

                    ' The dimension named in the message is the value of nombreDimensionDenegada
                    ' after the call.
                    If DimensionesDenegadasPoblacion(nombreDimensionDenegada) Then
                        XtraMessageBox.Show("No puede estar la dimension " + nombreDimensionDenegada + " para el informe de población.", "Simmix", MessageBoxButtons.OK)
                        btnPob.Enabled = True
                        CloseProgressPanel(ProgressPanel1)
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If

                    Application.DoEvents()
                    ' A new PivotGridControl is assigned before each build, so no earlier grid
                    ' layout carries over.
                    GenerarCubosDev.Pgrid = New DevExpress.XtraPivotGrid.PivotGridControl
                    ' Runs synchronously. The overlay is closed only after the cube is ready.
                    generarCuboSincrono()
                    CloseProgressPanel(ProgressPanel1)
                    Application.DoEvents()

                    Cursor.Current = Cursors.Default
                    ' The button is re-enabled before ShowDialog, which blocks this handler until
                    ' the grid form closes.
                    btnPob.Enabled = True
                    frmGridPoblacion.ShowDialog()
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' TiemposHastaDiaHoy runs on both check and uncheck. The other shortcuts are cleared only when
    ''' this item ends up checked.
    ''' </summary>
    Private Sub BarHastaHoy_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarHastaHoy.ItemClick
        If Not cargandoFechas Then
            TiemposHastaDiaHoy()
            If BarHastaHoy.Checked Then
                ' cargandoFechas stays True while the other items are unchecked, so handlers that
                ' test it, such as the one below, ignore those changes.
                cargandoFechas = True
                BarAñoCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoMovil.Checked = False
                BarMesCerrado.Checked = False
                BarMesCurso.Checked = False
                BarHastaMesCerrado.Checked = False
                cargandoFechas = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors BarHastaHoy: it recalculates the range up to the closed month and clears every other
    ''' shortcut, including BarHastaHoy.
    ''' </summary>
    Private Sub BarHastaMesCerrado_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarHastaMesCerrado.ItemClick
        If Not cargandoFechas Then
            TiemposHastaMesCerrado()
            If BarHastaMesCerrado.Checked Then
                cargandoFechas = True
                BarAñoCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoMovil.Checked = False
                BarMesCerrado.Checked = False
                BarMesCurso.Checked = False
                BarHastaHoy.Checked = False
                cargandoFechas = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' sender is used late-bound. A SelectedIndex of -1 means nothing is selected, and the click is
    ''' ignored.
    ''' </summary>
    Private Sub Dev_LstAM_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAM.MouseUp
        If sender.SelectedIndex <> -1 Then
            ' Clearing ultimaConsulta stops a loaded query from being reused once the territory
            ' changes.
            ultimaConsulta = ""
            Application.DoEvents()
            sender.Refresh()
            ' While cargando is True, the dependent lists keep their contents.
            If Not cargando Then
                Dev_LstZonas.Items.Clear()
                Dev_LstConcesiones.Items.Clear()
                Dev_LstPtosVenta.Items.Clear()
                Dev_LstProvincia.Items.Clear()
                Dev_LstMunicipio.Items.Clear()
                Dev_txtFiltro.Text = ""
                Dev_txtFiltro.Enabled = False
                Dev_LstCP.Items.Clear()
                ' The lists are emptied before ComprobarSelectores runs, so zones and provinces
                ' are refilled from the new selection only.
                ComprobarSelectores()
                RellenarZonas()
                RellenarProvincias()
            End If
        End If
    End Sub

End Class
