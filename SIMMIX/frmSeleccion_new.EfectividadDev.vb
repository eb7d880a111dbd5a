' Holds the selection-form code that starts the effectiveness pivot report, checks the selected
' regions for shared provinces, and resets the whole selection window. EfectividadDev first calls
' ComprobarRegiones and asks for confirmation when it reports an overlap. It then validates
' measures, dimensions and territory, and builds the provincia filters in VarTerritorio and
' VarConsultas. Next it has GenerarCubosDev build the pivot grid, places the grid in a new tab of
' frmInformesDev, and writes a statistics row. LimpiarVentana clears every list and reloads them
' per product and network, and keeps cargando and limpiando set while it runs. Every query is
' built by concatenation, with user values passed through EscaparComillas.
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.PivotTable.SelectionOptions
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraTab

Imports DevExpress.XtraSpreadsheet
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True when two selected regions share a province id or when any step throws, and
    ''' False otherwise. For each selected region it queries that region's province ids and adds
    ''' them to lstIdsProvincias, stopping at the first id that is already in the list.
    ''' </summary>
    Public Function ComprobarRegiones() As Boolean
        Dim yaExiste As Boolean
        Dim lstIdsProvincias As New List(Of String) 'Esta lista la utilizamos para almacenar los provincia id de cada región seleccionada, en el caso de que la lista contenga un provincia id que ya existe, significa que hay regiones seleccionadas que contienen provincias comunes, lo cual es incompatible con la agrupación por regiones
        Dim sql As String = ""
        Dim ds As New DataSet
        Try
            Dim indexProvincia As String
            For i As Integer = 0 To Dev_LstRegiones.SelectedItems.Count - 1
                If UserInfo.idRed = "0" Then
                    ' RIGHT('00'+...,2) turns IDPROV 8 into '08' and leaves 28 as '28', so ids
                    ' from both branches compare as two-character strings.
                    sql = "Select DISTINCT RIGHT('00'+cast(IDPROV AS varchar),2), PROVINCIA "
                    sql = sql & "from administracionOnline.dbo.usrProvinciasOnline "
                    sql = sql & "where IdUser = '" & EscaparComillas(UserInfo.IdUser) & "' "
                    sql = sql & "and PassUser = '" & EscaparComillas(UserInfo.PassUser) & "' "
                    sql = sql & "and Product = '" & EscaparComillas(UserInfo.Product) & "' "
                    sql = sql & "and BbDd = '" & EscaparComillas(UserInfo.DataBase) & "' "
                Else
                    ' The region id is the first two characters of the list item's text. An item
                    ' shorter than two characters throws, and the Catch below shows the error and
                    ' returns True.
                    sql = "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In (" & Dev_LstRegiones.SelectedItems(i).ToString.Substring(0, 2) & ")  and IdUser='" & EscaparComillas(UserInfo.IdUser) & "' and  PassUser='" & EscaparComillas(UserInfo.PassUser) & "' and  Product='" & EscaparComillas(UserInfo.Product) & "' and  BbDd='" & EscaparComillas(UserInfo.DataBase) & "' and idr_idp.ID_RED=" & UserInfo.idRed & "  and idr_idp.ID_RED=red.ID_RED  ORDER BY provincia.PROVINCIA"
                End If
                ' The rows are read from the table named "Table", and column 0 holds the padded
                ' province id.
                ds = WebDs.MyReader(sql, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

                If ds.Tables("Table").Rows.Count > 0 Then
                    For j As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                        ' PadLeft(2, "0") keeps short ids in the same two-character form as the
                        ' SQL result, so "8" and "08" count as the same province.
                        indexProvincia = ds.Tables("Table").Rows(j).Item(0).ToString.PadLeft(2, "0")
                        If ExisteId(indexProvincia, lstIdsProvincias) Then
                            yaExiste = True
                            ' Exit Try jumps past the False assignment below, so the True set here
                            ' is what gets returned.
                            Exit Try
                        End If
                        lstIdsProvincias.Add(indexProvincia)
                    Next
                End If
            Next
            ' This line is reached only when every selected region was processed with no repeated
            ' id. It also runs when no region is selected, which gives False.
            yaExiste = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
            ' A failure counts as an overlap, so EfectividadDev still asks the user before
            ' continuing.
            yaExiste = True
        End Try
        Return yaExiste
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal: a'b becomes a''b.
    ''' Nothing becomes an empty string.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    Private Function ComprobarRegionesSeleccion() As Boolean
        Dim hayRegiones As Boolean
        Try
            If Dev_LstRegiones.SelectedItems.Count = 0 Then
                hayRegiones = False
            End If
        Catch ex As Exception
            MsgBox("", MsgBoxStyle.Critical, "Simmix")
        End Try
        Return hayRegiones
    End Function

    Private Sub DeseleccionarCombo(ByVal Combo As DevExpress.XtraEditors.ListBoxControl)
        ' Clearing ultimaConsulta means the next selection query cannot be treated as a repeat of
        ' the previous one.
        ultimaConsulta = "" 'Inicializamos la consulta para forzar que se realize la nueva consulta de seleccion.
        ' cargando stays True only for the duration of UnSelectAll, so code that checks the flag
        ' during the deselection sees it set.
        cargando = True
        Combo.UnSelectAll() 'Deseleccionamos los puntos de venta seleccionados
        cargando = False
    End Sub

    ''' <summary>
    ''' Builds one effectiveness report for Smarca. The order is: overlap check, grouping and
    ''' selector checks, measures, validation, territory filters, cube generation, tab creation,
    ''' statistics. Each validation failure restores the cursor, shows a message and exits before
    ''' any cube is built.
    ''' </summary>
    Public Sub EfectividadDev(ByVal Smarca As String)
        Dim SCubo As String 'titulo para la renombrar la pestaña
        'cambio puntero del ratón
        ultimaConsulta = "" 'Inicializamos la consulta para forzar que se realize la nueva consulta de seleccion.
        Cursor.Current = Cursors.WaitCursor

        ' The confirmation defaults to the No button, so pressing Enter cancels the report.
        If ComprobarRegiones() Then
            If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                'Si no queremos continuar salimos.
                Exit Sub
            End If
        End If

        agrProducto = ""
        agrTerritorio = ""

        ComprobarAgrupadosProducto()
        ComprobarAgrupadosTerritorio()

        ComprobarSelectores()

        ComprobarCubo()

        ' Each is_ check that succeeds moves its measure into the cube's measure panel and
        ' increments numMedidas. medida is reset to empty before each check.
        Dim numMedidas As Integer = 0
        Dim medida As String = ""
        If is_Matricul(medida) Then
            IC.MoverDimension("Matricul.", InicioCubo.Panel.CuboMedidas)
            numMedidas = numMedidas + 1
        End If
        medida = ""
        If is_VO(medida) Then
            IC.MoverDimension("VO mes", InicioCubo.Panel.CuboMedidas)
            numMedidas = numMedidas + 1
        End If
        medida = ""
        If is_Bajas(medida) Then
            IC.MoverDimension("Bajas mes", InicioCubo.Panel.CuboMedidas)
            numMedidas = numMedidas + 1
        End If
        medida = ""
        If is_Ventas(medida) Then
            IC.MoverDimension("Ventas mes", InicioCubo.Panel.CuboMedidas)
            numMedidas = numMedidas + 1
        End If

        ' The report needs at least one of the four measures (Matricul., VO mes, Bajas mes, Ventas
        ' mes).
        If numMedidas = 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Se debe seleccionar al menos una medida válida", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        End If

        If VarCubo.VarCuboV = "" And VarCubo.VarCuboH = "" Then
            'deja el cursor del ratón como estaba
            Cursor.Current = Cursors.Default
            MsgBox("Tiene que haber al menos una dimensión en 'Vertical' u 'Horizontal'", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        End If

        ' The territory total cannot be combined with municipality or postcode selections. A
        ' single selected item in either list blocks the report.
        If BarTotalTerritorio.Checked = True AndAlso (Dev_LstMunicipio.SelectedItems.Count > 0 Or Dev_LstCP.SelectedItems.Count > 0) Then
            Cursor.Current = Cursors.Default
            MsgBox("Hay seleccionados municipios o códigos postales y esto es incompatible con el informe." & vbCrLf &
                    "Quite la selección.", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        End If

        ComprobarFechas()

        ' When no territory grouping is set and no province was chosen, every listed province
        ' becomes the filter. Items read like "28 | Name": InStr returns the 1-based position 3 of
        ' " | ", and Substring(0, 2) takes "28". Each item must contain the separator.
        If agrTerritorio = "" Then
            If VarTerritorio.Var_Provincia = "" And is_Geografia() = True Then
                For i = 0 To Dev_LstProvincia.Items.Count - 1
                    ' Each id is prepended, so items "01 | A" and "02 | B" give "'02','01',". The
                    ' trailing comma is removed below, leaving "'02','01'".
                    VarTerritorio.Var_Provincia = "'" & EscaparComillas(Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1)) & "'," & VarTerritorio.Var_Provincia
                Next
                If VarTerritorio.Var_Provincia <> "" Then
                    VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                    ' WhereT and WhereM end in "and" so further conditions can be appended. WhereT
                    ' qualifies the column with the provincia alias and WhereM does not.
                    VarConsultas.WhereT = " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    VarConsultas.WhereM = " idprov in (" & VarTerritorio.Var_Provincia & ") and"
                End If
            End If
        End If

        VarConsultas.SenderName = BarMenuEfectividad.Name

        ' Saltar is set when the non-geographic case has no territory filter at all. A Var_Region
        ' of "00" counts as no region.
        If is_Not_Geografia() = True And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
            VarConsultas.Saltar = True
        End If

        ' This path fills Var_Provincia with every listed province only when Saltar was not set.
        ' Unlike the block above, it leaves WhereT and WhereM unchanged.
        If is_Not_Geografia_SIN_Provincia() = True And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False Then
            If VarTerritorio.Var_Provincia = "" Then
                For i = 0 To Dev_LstProvincia.Items.Count - 1
                    VarTerritorio.Var_Provincia = "'" & EscaparComillas(Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1)) & "'," & VarTerritorio.Var_Provincia
                Next

                If VarTerritorio.Var_Provincia <> "" Then
                    VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                End If
            End If
        End If


        ' DoEvents processes pending window messages so the form repaints before the cube is
        ' generated.
        Application.DoEvents()

        'Cargamos el cubo con las cabeceras correspondientes a la seleccion y en fabricantes sin seleccion.
        If Not GenerarCubosDev.GenerarCuboDev(BarMenuEfectividad.Name, Smarca, "", "", "", False, False, False) Then
            Application.DoEvents()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' IdPest is incremented once per generated report and appended to the title. With Smarca
        ' "X" and IdPest going from 3 to 4, the tab reads "Efectividad X4".
        SCubo = "Efectividad " & Smarca
        IdPest = IdPest + 1
        SCubo = SCubo & IdPest
        'creamos la pestaña en el Formulario Informes
        DevTab = New XtraTabPage
        DevTab.Text = SCubo.ToString
        ' The reports form is shown before the tab is added. Its background is light gray for the
        ' two named dark themes and white for every other theme.
        With frmInformesDev
            .Show()
            .XtraTab.TabPages.Add(DevTab)
            Dim colorFondo As Color = Color.White
            .XtraTab.ForeColor = Color.Gray
            If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                colorFondo = Color.LightGray
            End If
            .XtraTab.BackColor = colorFondo

            ' The toolbar buttons follow the user's permission flags.
            .HabilitarBotones(UserInfo.OpenCloseReport)
            .BtnGraphics.Enabled = UserInfo.Graficos
            .BtnExcel.Enabled = UserInfo.ExpExcel
            .BtnEmail.Enabled = UserInfo.Email

            ' The generated pivot grid becomes the tab's content, and the chart below uses the
            ' same grid as its data source.
            DevTab.Controls.Add(GenerarCubosDev.Pgrid)

            If UserInfo.OpcionGraficosInforme = True Then
                frmInformesDev.MostrarOcultarPercentBar()
            End If

            'CHART
            If .ChkGraphics.Checked = True Then
                .GrpChart.Visible = True

                If .ChkGraphics.Checked = True Then
                    .ChartDev.Series.Clear()
                    .ChartDev.DataSource = GenerarCubosDev.Pgrid
                    .OpcionesGrafico(GenerarCubosDev.Pgrid)
                    ' Calling the handler with Nothing arguments applies the chart type currently
                    ' selected in the combo.
                    .CmbChart_SelectedIndexChanged(Nothing, Nothing)
                End If
            End If

            .Focus()
        End With

        ' Only SqlException is caught, and it is ignored. The report stays open even when the
        ' statistics insert fails. LastQueryTime converts the query duration to seconds, so 2500
        ' ms gives 2.5.
        Try
            GenerarCubosDev.Pgrid.Dock = DockStyle.Fill

            'Usuario - Estadisticas
            UserInfo.LastQueryTime = ((UserInfo.EndQuery - UserInfo.StartQuery).TotalMilliseconds) / 1000

            Dim listaMesesAnos As New List(Of String)

            listaMesesAnos.Add(Dev_LstMesDesde.SelectedItem.ToString)
            listaMesesAnos.Add(Dev_LstAñoDesde.SelectedItem.ToString)
            listaMesesAnos.Add(Dev_LstMesHasta.SelectedItem.ToString)
            listaMesesAnos.Add(Dev_LstAñoHasta.SelectedItem.ToString)

            If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                listaMesesAnos.Add(dateUser.DateDataUser)
            End If

            ' The date is built as year-month-day with zero padding, so March 5 gives yyyy-03-05.
            Dim fechaActual As String = DateAndTime.Now.Year.ToString & "-" & Now.Month.ToString.PadLeft(2, "0") & "-" & Now.Day.ToString.PadLeft(2, "0")

            With UserInfo
                .LastQuery = Now
                ' The Replace calls turn a comma decimal separator into a point, so 1,25 becomes
                ' 1.25 in the SQL. Byte counts are divided by 1024 to give kilobytes, and times
                ' are divided by 1000 to give seconds.
                WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values (" _
                               & "'" & EscaparComillas(.IdUser) & "'," _
                               & "''," _
                               & "'" & EscaparComillas(UserInfo.Product) & "'," _
                               & "'" & EscaparComillas(.DataBase) & "'," _
                               & "'" & .AccessDateTime & "'," _
                               & "getdate()" & "," _
                               & "'" & Replace(sqlcubo, "'", "''") & "'," _
                               & "'" & EscaparComillas(VarCubo.VarCuboV) & "','" & EscaparComillas(VarCubo.VarCuboH) & "','" & EscaparComillas(VarCubo.VarCuboF) & "','" & EscaparComillas(VarCubo.VarCuboM) & "'," _
                               & "'" & fechaActual & "'," _
                               & "'" & fechaActual & "'," _
                               & "'" & EscaparComillas(UserInfo.tableQuery) & "'," _
                               & .NumReg & "," _
                               & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," _
                               & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," _
                               & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," _
                                    & Replace(.LastQueryTime, ",", ".") & "," _
                                    & Replace(estadisticas.BytesReceived / 1024, ",", ".") _
                                    & ")", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            End With

        Catch exsql As SqlException
        End Try
        Application.DoEvents()
        Cursor.Current = Cursors.Default
        ' The generate button is re-enabled only on this path, after the statistics step.
        barBtnGenerarDev.Enabled = True
    End Sub


    ''' <summary>
    ''' Resets the selection window to its initial state and reloads the lists for the current
    ''' product and network. The progress panel covers the login form when esInicio is True and this
    ''' form otherwise. The remaining optional parameters are not read here.
    ''' </summary>
    Public Sub LimpiarVentana(Optional ByVal cargandoConsulta As Boolean = False, Optional ByVal esInicio As Boolean = False, Optional ByVal esBtnLimpiar As Boolean = False, Optional ByVal esBatch As Boolean = False, Optional indice As Integer = 0, Optional total As Integer = 0)
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New XtraForm
        Dim overlayHandle As IOverlaySplashScreenHandle = Nothing
        Try
            ' limpiando stays True for the whole reset.
            limpiando = True
            Dim valor As Integer = 1
            Dim total1 As Integer = 9
            ' Progress is valor*100/9 with valor rising by one per step. The captions show 44, 56,
            ' 67, 78, 89 and 100 after rounding; for example 4*100/9 = 44.4 rounds to 44.
            Dim percentComplete As Double = (valor * 100) / total1

            With frmPass_new
                If esInicio Then
                    overlayHandle = ShowProgressPanel(frmPass_new)
                    .LblActualizada.Visible = False
                    .LblNoActualizada.Visible = False
                    Application.DoEvents()
                Else
                    overlayHandle = ShowProgressPanel(Me)
                End If
                ' cargando stays True for the whole clear-and-reload and is reset on the
                ' success path near the end, or in the Catch when a step fails.
                cargando = True
                filtrosConsultaCargada = ""
                agrProducto = ""
                agrTerritorio = ""

                BarTotalProducto.Checked = False
                BarTotalProducto.Glyph = My.Resources.tpicon
                BarTotalTerritorio.Checked = False
                BarTotalTerritorio.Glyph = My.Resources.ttcheckicon2
                ' The territory total starts unchecked and can be enabled only when the user has
                ' the totalEspaña permission.
                BarTotalTerritorio.Enabled = UserInfo.totalEspaña

                btnPob.Enabled = UserInfo.accesoCuboPoblacion

                percentComplete = (valor * 100) / total1
                valor = valor + 1

                ' The cube selector stays hidden while its panels are cleared and reloaded, and
                ' becomes visible again after ColapsarCubo.
                IC.Visible = False
                IC.LimpiarTodosPaneles()
                CargarInicioCubo()
                Application.DoEvents()

                percentComplete = (valor * 100) / total1
                valor = valor + 1

                MostrarControlesPorProducto()

                percentComplete = (valor * 100) / total1
                valor = valor + 1
                'Cargamos las listbox del cubo

                Dev_LstLicencias.Items.Clear()

                ' Every list is emptied before the product-specific loader runs, so no items from
                ' a previous session remain.
                Dev_LstMercado.Items.Clear()
                Dev_LstSegCC.Items.Clear()
                Dev_LstSegmento.Items.Clear()
                Dev_LstSubSegmento.Items.Clear()
                Dev_LstMarca.Items.Clear()
                Dev_LstModelo.Items.Clear()
                Dev_LstModelYear.Items.Clear()
                Dev_LstSerieAño.Items.Clear()
                Dev_LstSerieMes.Items.Clear()
                Dev_LstBodyType.Items.Clear()
                Dev_LstNPtas.Items.Clear()
                Dev_LstTraccion.Items.Clear()
                Dev_LstFuel.Items.Clear()
                Dev_LstEmisiones.Items.Clear()
                Dev_LstCC.Items.Clear()
                Dev_LstCV.Items.Clear()
                Dev_LstNumCil.Items.Clear()
                Dev_LstCambio.Items.Clear()
                Dev_LstPeso.Items.Clear()
                Dev_LstPrecio.Items.Clear()
                Dev_LstPromocion.Items.Clear()
                Dev_LstVersion.Items.Clear()
                Dev_LstRegiones.Items.Clear()
                Dev_LstAM.Items.Clear()
                Dev_LstZonas.Items.Clear()
                Dev_LstConcesiones.Items.Clear()
                Dev_LstPtosVenta.Items.Clear()
                Dev_LstProvincia.Items.Clear()
                Dev_LstMunicipio.Items.Clear()
                Dev_LstCP.Items.Clear()

                'Desactivamos el filtro
                Dev_txtFiltro.Enabled = False
                ' The filter box stays disabled with empty text after a reset.
                Dev_txtFiltro.Text = ""

                Dev_LstRenting.Items.Clear()

                'Limpiamos Canal
                Dev_LstCanales.Items.Clear()
                'Limpiamos SubCanal
                Dev_LstSubCanales.Items.Clear()

                'Limpiamos los controles de SAP
                Dev_LstTipoMatricula.Items.Clear()
                Dev_LstActividad.Items.Clear()
                Dev_LstServicio.Items.Clear()

                'Limpiamos Escala de Eficiencia
                Dev_LstEficiencia.Items.Clear()

                ' Product must have at least three characters. Anything not starting with "2wm"
                ' takes the galvalia path.
                If Not UserInfo.Product.Substring(0, 3) = "2wm" Then
                    CalcularDatos4wm()
                Else
                    CalcularDatos2wm()
                End If


                percentComplete = (valor * 100) / total1
                valor = valor + 1

                startProgressChart.valorProgressChartWithP(frm, Math.Round(percentComplete, 0), "Cargando territorio...")
                'Cargamos las Provincias ya que el Terrotorio se carga por defecto
                If UserInfo.idRed = "0" Then
                    ' An idRed of "0" means no network, so provinces are loaded directly.
                    ' Otherwise regions are loaded, which matches the two query branches in
                    ' ComprobarRegiones.
                    RellenarProvincias()
                Else
                    CargarRegiones()
                End If

                ' The user's markets are selected only after the territory lists are filled.
                SeleccionarMercadosUsuario(Dev_LstMercado)

                percentComplete = (valor * 100) / total1
                valor = valor + 1

                startProgressChart.valorProgressChartWithP(frm, Math.Round(percentComplete, 0), "Inicializando variables...")

                InicializarVariablesSeleccion()

                barBtnGenerarDev.Enabled = True
                ' The daily increment button is available only to users whose contract type is
                ' "Diario".
                If UserInfo.tipoContrato = "Diario" Then
                    BarBtnIncDiarioNorm.Enabled = True
                Else
                    BarBtnIncDiarioNorm.Enabled = False
                End If

                ' The registration dates are loaded before SeleccionarFechaPorTipoUser picks the
                ' default range.
                CargarFechasMatriculaciones()


                percentComplete = (valor * 100) / total1
                valor = valor + 1

                startProgressChart.valorProgressChartWithP(frm, Math.Round(percentComplete, 0), "Cargando fechas...")
                SeleccionarFechaPorTipoUser()

                percentComplete = (valor * 100) / total1
                valor = valor + 1

                startProgressChart.valorProgressChartWithP(frm, Math.Round(percentComplete, 0), "Cargando entorno...")
                Habilitar_Deshabilitar_PantallaSeleccion()

                BarBtnMapaIndices.Visibility = BarItemVisibility.Never

                percentComplete = (valor * 100) / total1
                valor = valor + 1

                startProgressChart.valorProgressChartWithP(frm, Math.Round(percentComplete, 0), "Cargando selectores cubo...")
                IC.ColapsarCubo()
                IC.Visible = True


                percentComplete = (valor * 100) / total1
                valor = valor + 1

                startProgressChart.valorProgressChartWithP(frm, Math.Round(percentComplete, 0), "Cargando selectores cubo...")

                If UserInfo.PuntosVenta = False Then
                    ' Without points-of-sale access, the concessions group is set to a fixed
                    ' height of 264.
                    GrpConcesiones.Height = 264
                End If

                ' After a reset the first tab of the selection control is always shown.
                Dev_TabControl.SelectedTabPageIndex = 0

                If esInicio Then
                    .Pb2.Visible = False
                End If

                cargando = False
            End With

            ' The four group captions use the network level names from UserInfo and are set after
            ' cargando is cleared.
            GrpAM.Text = UserInfo.nivelesRed.Nivel1
            GrpZonas.Text = UserInfo.nivelesRed.Nivel2
            GrpConcesiones.Text = UserInfo.nivelesRed.Nivel3
            grpPtosVenta.Text = UserInfo.nivelesRed.Nivel4

            ' limpiando is cleared here when every step succeeded. The Catch clears it and
            ' cargando when a step fails.
            limpiando = False
        Catch ex As Exception
            ' Both flags are cleared here so a failed reset does not leave the form marked as
            ' loading or clearing.
            cargando = False
            limpiando = False
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
        Finally
            ' The panel is closed and the cursor restored whether the reset succeeds or fails.
            CloseProgressPanel(overlayHandle)
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
