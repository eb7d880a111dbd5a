' Validates the time, dimension and region choices on the selection form, builds and runs a pivot
' cube, and shows it in a new tab of frmInformesDev or writes it to a file. Control passes through
' the ComprobarX checks, then generarCuboSincrono, then tab creation, statistics logging and
' optional export. State is shared through module-level holders such as VarCubo, VarTerritorio,
' VarConsultas, UserInfo and exportConsulta, and through GenerarCubosDev.Pgrid. When
' exportConsulta.Carpeta is non-empty the run is unattended, so most validation failures exit
' without a message. The button is disabled during the run and re-enabled on every exit path.
Imports APP_Launcher.Funciones
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraTab
Imports Instalador.Funciones
Imports PELRAVEL_Base
Imports NorraNix
Imports System.Data.SqlClient
Imports System.Deployment.Application
Imports APP_Launcher

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The sender may be a bar item or, for the three InfTotalRedModificada reports, a string
    ''' holding the report name. Its ToString text decides both the report-name handling and whether
    ''' the dimension and measure checks run.
    ''' </summary>
    Sub barBtnGenerarDev_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barBtnGenerarDev.ItemClick
        ' The overlay handle is created before the Try so that the outer Finally can always close
        ' it, including on early Exit Sub paths.
        Dim overlayHandle As IOverlaySplashScreenHandle = Nothing
        overlayHandle = ShowProgressPanel(Me)
        Try
            ComprobarSelectores()

            informe = ""
            ' For the three named reports, informe takes the sender itself. For any other caller
            ' it stays empty.
            If sender.ToString = "InfTotalRedModificada" Or sender.ToString = "InfTotalRedModificadaMenosRenting" Or sender.ToString = "InfTotalRedModificadaMenosNoRenting" Then
                informe = sender
            End If

            Cursor.Current = Cursors.WaitCursor
            Me.barBtnGenerarDev.Enabled = False
            ' NumReg is zeroed before generation. If it is still 0 after generarCuboSincrono, the
            ' run takes the empty-result path further down, which logs statistics and exits
            ' without creating a tab.
            UserInfo.NumReg = 0

            Funciones.isPrevisiones = False

            ' Previsiones mode is set globally first, so later code (tab colour, the "Prev " name
            ' prefix) can read it. The warning dialog takes a different code in each mode, and a
            ' True return cancels the run.
            If chkPrevisiones.Checked = True Then
                Funciones.isPrevisiones = True
                If frmPass_new.MostrarAdvertencias(30) = True Then
                    Me.barBtnGenerarDev.Enabled = True
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            Else
                If frmPass_new.MostrarAdvertencias(20) = True Then
                    Me.barBtnGenerarDev.Enabled = True
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If

            Application.DoEvents()
            ' A population cube needs geography or Habitat as its only vertical dimension. It also
            ' allows at most one product or geotype dimension across horizontal and filters.
            ' Either failure stops the run before any query.
            If is_CuboPoblacion() = True Then
                If (is_GeograficaVertical() = False) Then
                    XtraMessageBox.Show("Debe haber alguna dimensión de geografía o Habitat (Geotipos) en vertical y " & vbNewLine & "no puede haber otro tipo de dimensión en vertical.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.barBtnGenerarDev.Enabled = True
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If

                If (isProductoGeotiposHorizontalFiltros_solo1() = False) Then
                    XtraMessageBox.Show("Solo puede haber una dimensión de producto o geotipos " & vbNewLine & "(excepto 'G.Nivel 2','G.Nivel 3' y 'Habitat') en horizontal o filtros " & vbNewLine & "y no puede haber otro tipo de dimensión en horizontal o filtros.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.barBtnGenerarDev.Enabled = True
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If


            End If

            ' Habitat can only be shown together with some geography dimension, whatever the cube
            ' type.
            If is_Habitat_sinComillas() = True And is_Geografia() = False Then
                XtraMessageBox.Show("Debe haber alguna dimensión de geografía para poder ver el Habitat.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.barBtnGenerarDev.Enabled = True
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ' When ComprobarRegionesSeleccion returns True, an interactive run asks the user. Yes
            ' jumps to NadaMas and continues, while No re-enables the button and exits. An export
            ' run (Carpeta set) always exits here.
            If ComprobarRegionesSeleccion() Then
                If exportConsulta.Carpeta = "" Then
                    If XtraMessageBox.Show("No hay ninguna region seleccionada, compruebe la seleccion", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.No Then
                        GoTo NadaMas
                    Else
                        Me.barBtnGenerarDev.Enabled = True
                    End If
                End If
                Exit Sub
            End If
NadaMas:

            ' Overlapping regions only produce a warning. Answering No cancels, and an export run
            ' skips the question and continues.
            If ComprobarRegiones() Then
                If exportConsulta.Carpeta = "" Then
                    If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Me.barBtnGenerarDev.Enabled = True
                        Exit Sub
                    End If
                End If

            End If

            ' Both grouping strings are cleared before ComprobarAgrupados refills them. The
            ' province fallback below only runs when agrTerritorio is still empty.
            agrProducto = ""
            agrTerritorio = ""

            ComprobarAgrupadosProducto()
            ComprobarAgrupadosTerritorio()
            Application.DoEvents()

            esBtnIncremento = False

            Dim fecDesde As New Fecha
            Dim fecHasta As New Fecha

            ' All four time lists need a selection, because every date string below reads
            ' SelectedItem directly.
            If Me.Dev_LstAñoDesde.SelectedItems.Count = 0 Or Me.Dev_LstAñoHasta.SelectedItems.Count = 0 Or Me.Dev_LstMesDesde.SelectedItems.Count = 0 Or Me.Dev_LstMesHasta.SelectedItems.Count = 0 Then
                If exportConsulta.Carpeta = "" Then
                    MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
                    Me.barBtnGenerarDev.Enabled = True
                End If
                Exit Sub
            End If

            ' The start date is always day 01 and the end date always day 28. Day 28 exists in
            ' every month, so the Date built below is valid even for February. For example, year
            ' "2023" with NumeroDesdeMes returning "02" gives strString "2023-02-28".
            fecDesde.strDate = "#" & "01" & "/" & NumeroDesdeMes(Me.Dev_LstMesDesde.SelectedItem.ToString()) & "/" & Me.Dev_LstAñoDesde.SelectedItem.ToString() & "#"
            fecHasta.strDate = "#" & "28" & "/" & NumeroDesdeMes(Me.Dev_LstMesHasta.SelectedItem.ToString()) & "/" & Me.Dev_LstAñoHasta.SelectedItem.ToString() & "#"
            fecDesde.strString = Me.Dev_LstAñoDesde.SelectedItem.ToString() & "-" & NumeroDesdeMes(Me.Dev_LstMesDesde.SelectedItem.ToString()) & "-" & "01"
            fecHasta.strString = Me.Dev_LstAñoHasta.SelectedItem.ToString() & "-" & NumeroDesdeMes(Me.Dev_LstMesHasta.SelectedItem.ToString()) & "-" & "28"

            ' Convert.ToInt32 throws on non-numeric list text. The outer Catch shows the error
            ' and ends the run.
            Dim dt As New Date(Convert.ToInt32(Me.Dev_LstAñoDesde.SelectedItem.ToString()), Convert.ToInt32(NumeroDesdeMes(Me.Dev_LstMesDesde.SelectedItem.ToString())), 1)
            ' Because the end day is 28, choosing the same month and year for both ends still
            ' passes the dt > di check (day 1 against day 28).
            Dim di As New Date(Convert.ToInt32(Me.Dev_LstAñoHasta.SelectedItem.ToString()), Convert.ToInt32(NumeroDesdeMes(Me.Dev_LstMesHasta.SelectedItem.ToString())), 28)

            If dt > di Then
                If exportConsulta.Carpeta = "" Then
                    Me.barBtnGenerarDev.Enabled = True
                    MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
                End If
                Exit Sub
            End If

            ComprobarCubo()
            Application.DoEvents()


            ' The three named reports skip these checks, so they may run without vertical or
            ' horizontal dimensions and without a measure.
            If sender.ToString <> "InfTotalRedModificada" And sender.ToString <> "InfTotalRedModificadaMenosRenting" And sender.ToString <> "InfTotalRedModificadaMenosNoRenting" Then
                If VarCubo.VarCuboV = "" And VarCubo.VarCuboH = "" Then
                    If exportConsulta.Carpeta = "" Then
                        MsgBox("Tiene que haber al menos una dimensión en 'Vertical' u 'Horizontal'", MsgBoxStyle.Critical, "Simmix")
                        Me.barBtnGenerarDev.Enabled = True
                    End If
                    Exit Sub
                End If

                If VarCubo.VarCuboM = "" Then
                    If exportConsulta.Carpeta = "" Then
                        MsgBox("Tiene que haber al menos una medida", MsgBoxStyle.Critical, "Simmix")
                        Me.barBtnGenerarDev.Enabled = True
                    End If
                    Exit Sub
                End If
            End If

            ' The selectors, cube variables and dates are evaluated again after validation, just
            ' before the filter list and the cube query are built.
            ComprobarSelectores()
            ComprobarCubo()
            ComprobarFechas()

            ' The footer filter list holds month and year from, then month and year to. The user's
            ' data date is appended only when the end month and year equal UserInfo.MesHasta and
            ' AñoHasta.
            Dim FiltrosConsulta As New List(Of String)

            FiltrosConsulta.Add(Me.Dev_LstMesDesde.SelectedItem.ToString())
            FiltrosConsulta.Add(Me.Dev_LstAñoDesde.SelectedItem.ToString())
            FiltrosConsulta.Add(Me.Dev_LstMesHasta.SelectedItem.ToString())
            FiltrosConsulta.Add(Me.Dev_LstAñoHasta.SelectedItem.ToString())

            If GetNumeroDesdeMes(Me.Dev_LstMesHasta.SelectedItem.ToString()) = UserInfo.MesHasta AndAlso Me.Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                FiltrosConsulta.Add(dateUser.DateDataUser)
            End If

            filtrosConsultaActual = CrearFooter(FiltrosConsulta)
            ' When the footer and all four dimension strings match the loaded query, the run keeps
            ' that query's name. Otherwise the stored copies are cleared, so a later run cannot
            ' falsely match them.
            If filtrosConsultaActual = filtrosConsultaCargada AndAlso VarCubo.VarCuboV = varV_consultaCargada AndAlso VarCubo.VarCuboM = varM_consultaCargada AndAlso VarCubo.VarCuboH = varH_consultaCargada AndAlso VarCubo.VarCuboF = varF_consultaCargada Then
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

            ' With geography in the cube but no grouping or province filter, the list of all
            ' provinces in Dev_LstProvincia becomes the filter. Each item's code is the text
            ' before " | ". InStr is 1-based, so for "28 | X" it returns 3 and Substring(0, 2)
            ' yields "28".
            If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                For y = 0 To Dev_LstProvincia.Items.Count - 1

                    ' Each code is prepended with a trailing comma, so items "01 | a" and "02 | b"
                    ' give "'02','01',". The Left call below drops the final comma. An item with
                    ' no " | " makes InStr return 0, and Substring then throws, which the outer
                    ' Catch reports.
                    VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items.Item(y).ToString.Substring(0, (InStr(Dev_LstProvincia.Items.Item(y).ToString, " | ") - 1)) & "'," & VarTerritorio.Var_Provincia
                Next

                If VarTerritorio.Var_Provincia <> "" Then
                    VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1) & ""
                    ' WhereT qualifies the column with the provincia table and WhereM uses the
                    ' bare column. Both end in "and" so further conditions can follow.
                    VarConsultas.WhereT = " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    VarConsultas.WhereM = " idprov in (" & VarTerritorio.Var_Provincia & ") and"
                End If

            End If

            VarConsultas.SenderName = BarMenuEfectividad.Name

            ' For users limited to some provinces, Saltar is set when only non-geography
            ' dimensions are present and no territory filter is set (region "00"). Saltar is not
            ' reset in this method.
            If UserInfo.todasProvincias = False Then
                If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                    VarConsultas.Saltar = True
                End If

                ' If Saltar was not set and only a province-level geography is present without
                ' finer filters, an empty province filter is filled with every listed province,
                ' using the same prepend-and-trim steps as above.
                If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False Then
                    If VarTerritorio.Var_Provincia = "" Then

                        For y = 0 To Dev_LstProvincia.Items.Count - 1
                            VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items.Item(y).ToString.Substring(0, (InStr(Dev_LstProvincia.Items.Item(y).ToString, " | ") - 1)) & "'," & VarTerritorio.Var_Provincia
                        Next

                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1) & ""
                        End If
                    End If
                End If
            End If

            Application.DoEvents()

            Dim Nombre As String
            ' A fresh PivotGridControl is created for each run. It is later docked into the new
            ' tab, so each tab owns its own grid.
            GenerarCubosDev.Pgrid = New PivotGridControl

            generarCuboSincrono()

            ' This branch is an empty result, unless barBtnGenerarDev has the same Name as the
            ' export form's Excel button. Exit Sub inside the Try still runs the outer Finally,
            ' which closes the overlay and re-enables the button.
            If UserInfo.NumReg = 0 And barBtnGenerarDev.Name <> frmExportacionConsultas.BtnCubeExcel.Name Then
                Application.DoEvents()
                Cursor.Current = Cursors.Default
                Me.barBtnGenerarDev.Enabled = True

                With UserInfo
                    Try
                        .LastQuery = Now()
                        ' Query time is converted to seconds, so a span of 1500 ms gives 1.5.
                        .LastQueryTime = (.EndQuery - .StartQuery).TotalMilliseconds / 1000

                        ' Single quotes are doubled inside the SQL literals. Numbers have ","
                        ' replaced with "." because CStr follows the current culture. For example,
                        ' 1234 ms gives 1.234 seconds, which becomes "1,234" under a comma-decimal
                        ' culture and is sent as "1.234". Bytes are sent as KB. LastQueryTime is
                        ' set from this run's query span just above. A failed insert is ignored.
                        WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values " & "('" & Replace(.IdUser, "'", "''") & "','***','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") & "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & fecDesde.strString & "','" & fecHasta.strString & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(CStr(estadisticas.ExecutionTime / 1000), ",", ".") & "," & Replace(CStr((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000), ",", ".") & "," & Replace(CStr(estadisticas.ConnectionTime / 1000), ",", ".") & "," & Replace(CStr(.LastQueryTime), ",", ".") & "," & Replace(CStr(estadisticas.BytesReceived / 1024), ",", ".") & ")", False, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)

                    Catch ex As Exception

                    End Try
                End With


                Exit Sub
            End If

            Nombre = ""
            ' Tab names come from the reused query name, "Prev ", the report name or "Report ",
            ' followed by a counter. IdPest is incremented on every run, so a third report tab
            ' reads "Report 3".
            If ultimaConsulta = "" Then
                If isPrevisiones = True Then
                    Nombre = "Prev "
                Else
                    If sender.ToString = "InfTotalRedModificada" Or sender.ToString = "InfTotalRedModificadaMenosRenting" Or sender.ToString = "InfTotalRedModificadaMenosNoRenting" Then
                        Nombre = sender + " "
                    Else
                        Nombre = "Report "
                    End If
                End If
            Else
                Nombre = ultimaConsulta + " "
            End If


            IdPest = IdPest + 1
            Nombre = Nombre & IdPest

            DevTab = New XtraTabPage
            DevTab.Text = Nombre.ToString

            ' A tab is shown for interactive runs, and for export runs flagged SinExportar. A
            ' plain export builds the grid without displaying it.
            If exportConsulta.Ruta = "" OrElse (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar = True) Then
                With frmInformesDev
                    .Show()

                    ' Orange marks previsiones tabs and dark blue marks normal ones. The same
                    ' colour is applied to the tab page and to the whole tab control.
                    If isPrevisiones = True Then
                        DevTab.ForeColor = Color.FromArgb(255, 156, 86)
                    Else
                        DevTab.ForeColor = Color.FromArgb(14, 66, 121)
                    End If

                    .XtraTab.TabPages.Add(DevTab)

                    Dim mColor As Color = Color.White

                    If isPrevisiones = True Then
                        .XtraTab.ForeColor = Color.FromArgb(255, 156, 86)
                    Else
                        .XtraTab.ForeColor = Color.FromArgb(14, 66, 121)
                    End If

                    ' With the two dark themes, the tab background is light grey instead of white.
                    If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                        mColor = Color.LightGray
                    End If

                    .XtraTab.BackColor = mColor
                    .HabilitarBotones(UserInfo.OpenCloseReport)

                    .BtnGraphics.Enabled = UserInfo.Graficos
                    .BtnExcel.Enabled = UserInfo.ExpExcel
                    .BtnEmail.Enabled = UserInfo.Email

                    ' The grid has to be added to the tab before the chart binds to it as a data
                    ' source below.
                    DevTab.Controls.Add(GenerarCubosDev.Pgrid)

                    If UserInfo.OpcionGraficosInforme = True Then
                        frmInformesDev.MostrarOcultarPercentBar()
                    End If

                    If .ChkGraphics.Checked Then
                        .GrpChart.Visible = True

                        ' The chart series are cleared before rebinding. Calling the combo handler
                        ' with Nothing arguments then redraws the chart type currently chosen.
                        If .ChkGraphics.Checked = True Then
                            .ChartDev.Series.Clear()
                            .ChartDev.DataSource = GenerarCubosDev.Pgrid

                            .OpcionesGrafico(GenerarCubosDev.Pgrid)
                            .CmbChart_SelectedIndexChanged(Nothing, Nothing)
                        End If

                    End If
                    .Focus()
                End With
            End If

            Try


                ' This inner Try catches only SqlException, which it ignores. Any other exception
                ' goes to the outer Catch after the inner Finally has run.
                GenerarCubosDev.Pgrid.Dock = DockStyle.Fill

                Dim QueryTime As TimeSpan = UserInfo.EndQuery - UserInfo.StartQuery
                ' LastQueryTime is recomputed from the same StartQuery and EndQuery span as on the
                ' empty-result path.
                UserInfo.LastQueryTime = QueryTime.TotalMilliseconds / 1000

                Dim FiltrosConsulta2 As New List(Of String)

                FiltrosConsulta2.Add(Me.Dev_LstMesDesde.SelectedItem.ToString())
                FiltrosConsulta2.Add(Me.Dev_LstAñoDesde.SelectedItem.ToString())
                FiltrosConsulta2.Add(Me.Dev_LstMesHasta.SelectedItem.ToString())
                FiltrosConsulta2.Add(Me.Dev_LstAñoHasta.SelectedItem.ToString())

                If GetNumeroDesdeMes(Me.Dev_LstMesHasta.SelectedItem.ToString()) = UserInfo.MesHasta AndAlso Me.Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                    FiltrosConsulta2.Add(dateUser.DateDataUser)
                End If

                frmInformesDev.cargarInformationInCube(Me)

                With UserInfo
                    .LastQuery = Now()

                    ' Any dimension string that is Nothing becomes empty, because the insert below
                    ' calls ToString().Replace on each one and would throw on Nothing.
                    If VarCubo.VarCuboV Is Nothing Then
                        VarCubo.VarCuboV = ""
                    End If
                    If VarCubo.VarCuboH Is Nothing Then
                        VarCubo.VarCuboH = ""
                    End If
                    If VarCubo.VarCuboF Is Nothing Then
                        VarCubo.VarCuboF = ""
                    End If
                    If VarCubo.VarCuboM Is Nothing Then
                        VarCubo.VarCuboM = ""
                    End If

                    ' This row has the same layout as the one logged on the empty-result path.
                    ' Here it has no Try of its own, so an SQL failure is swallowed by the Catch
                    ' below and the export step is skipped.
                    WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values " & "('" & Replace(.IdUser, "'", "''") & "','***','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString().Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString().Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString().Replace("'", "''") & "','" & VarCubo.VarCuboM.ToString().Replace("'", "''") & "','" & fecDesde.strString & "','" & fecHasta.strString & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(CStr(estadisticas.ExecutionTime / 1000), ",", ".") & "," & Replace(CStr((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000), ",", ".") & "," & Replace(CStr(estadisticas.ConnectionTime / 1000), ",", ".") & "," & Replace(CStr(.LastQueryTime), ",", ".") & "," & Replace(CStr(estadisticas.BytesReceived / 1024), ",", ".") & ")", False, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
                End With

                If exportConsulta.Carpeta <> "" Then
                    ' When Expand is set, every group is expanded before export, so the file
                    ' contains all levels.
                    If exportConsulta.Expand = True Then GenerarCubosDev.Pgrid.ExpandAll()

                    If exportConsulta.SinExportar = False Then
                        ' Any existing file is deleted first, so each export replaces it.
                        If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)

                        ' Only a path ending in "xls" goes to Export.ExportCube. For example
                        ' "a.xls" is exported there, while "a.xlsx" ends in "lsx" and falls to
                        ' SavePivotGridToFile. Exit Try after the xls branch skips the second
                        ' save.
                        If exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3) = "xls" Then
                            Try
                                Export.ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)
                            Catch ex As Exception
                                MsgBox("ERROR " & exportConsulta.Ruta)
                            End Try
                            Exit Try
                        End If

                        Try
                            GenerarCubosDev.Pgrid.SavePivotGridToFile(exportConsulta.Ruta, True)
                        Catch ex As Exception
                            MsgBox("ERROR " & exportConsulta.Ruta)
                        End Try
                    End If
                End If
            Catch EX As SqlException

            Finally
                ' The splash form is closed whether the block above completes, exits early or
                ' catches an SqlException.
                SplashScreenManager.CloseForm(False)
            End Try
            frmInformesDev.Focus()
        Catch ex As Exception
            ' Any other failure, including Convert.ToInt32 or Substring errors from the list text,
            ' is shown to the user. The Finally below still restores the UI.
            XtraMessageBox.Show(ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Every exit path, early or failing, ends here, where the overlay is closed, the
            ' cursor reset and the button enabled again.
            CloseProgressPanel(overlayHandle)
            Application.DoEvents()
            Cursor.Current = Cursors.Default
            Me.barBtnGenerarDev.Enabled = True

        End Try


    End Sub

End Class
