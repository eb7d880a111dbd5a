Imports DevExpress.XtraCharts
Imports PELRAVEL_Base
Imports DevExpress.XtraTab
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports NorraNix
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "VENTAS"

    ''' <summary>
    ''' Builds the sales cube for the selected month range and shows or exports it. It validates the
    ''' four time lists, builds the footer and the province filter, and calls generarCuboSincrono.
    ''' If that returns no rows, it writes only a statistics row. Otherwise it opens a tab in
    ''' frmInformesDev, logs statistics, and writes the grid to a file when an export folder is set.
    ''' The button, cursor and progress panel are restored on the exit paths.
    ''' </summary>
    Private Sub InformeDetOtrosDev()

#Region "VOLVER SI EXISTE UN INFORME ABIERTO"
        Dim IsOpen As Boolean
#End Region

        Dim dxFrmSplash As IOverlaySplashScreenHandle
        ' The handle returned here is the one passed to CloseProgressPanel on each exit path below
        ' that closes the panel.
        dxFrmSplash = ShowProgressPanel(Me)

        LimpiarCubo()
        Me.informe = "InfDetOtros"

        Cursor.Current = Cursors.WaitCursor
        BarBtnVentas.Enabled = False
        ' Reset so that the value read after generarCuboSincrono reflects only this report's query
        ' and not a count left from an earlier one.
        UserInfo.NumReg = 0
#Region "SALIMOS CUANDO EL INFORME ABIERTO"
        If IsOpen = True Then
            BarBtnVentas.Enabled = True
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
#End Region

        ' Lets pending window messages run, so the wait cursor and progress panel can paint before
        ' the checks and the query keep the UI thread busy.
        Application.DoEvents()


        ' A True result only triggers a confirmation. Button2 (No) is the default, so pressing
        ' Enter cancels. Answering Yes lets the report run with the overlapping regions.
        If ComprobarRegiones() Then
            If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones",
                                                                             MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                BarBtnVentas.Enabled = True
                Cursor.Current = Cursors.Default
                CloseProgressPanel(dxFrmSplash)
                Exit Sub
            End If
        End If

#Region "VARIABLES GEOGRAFIA"
        ' Both groupings start empty for this report. The first province fill-in further down runs
        ' only while agrTerritorio is still empty.
        agrProducto = ""
        agrTerritorio = ""
#End Region

#Region "TOTALES PRODUCTO"
        ' Turns off the total-by-product mode before this report runs. The six territory group
        ' headers go back to white text on blue, and the bar item gets its unchecked icon.
        If BarTotalProducto.Checked = True Then

            BarTotalProducto.Checked = False

            Dim clr() As Color = {System.Drawing.Color.FromArgb(72, 125, 187), System.Drawing.Color.White, System.Drawing.Color.Red}

            GrpAM.ForeColor = clr(1)
            GrpAM.BackColor = clr(0)

            GrpZonas.ForeColor = clr(1)
            GrpZonas.BackColor = clr(0)

            GrpConcesiones.ForeColor = clr(1)
            GrpConcesiones.BackColor = clr(0)

            GrpProvincia.ForeColor = clr(1)
            GrpProvincia.BackColor = clr(0)

            GrpMunicipio.ForeColor = clr(1)
            GrpMunicipio.BackColor = clr(0)

            GrpCP.ForeColor = clr(1)
            GrpCP.BackColor = clr(0)

            BarTotalProducto.Glyph = My.Resources.Resources.tpicon
        End If
#End Region

#Region "TOTALES TERRITORIO"
        ' Same reset for the total-by-territory mode, which has its own icon. If both modes were
        ' on, both blocks run and the headers end up with the same colors.
        If BarTotalTerritorio.Checked = True Then

            BarTotalTerritorio.Checked = False

            Dim clr() As Color = {System.Drawing.Color.FromArgb(72, 125, 187), System.Drawing.Color.White, System.Drawing.Color.Red}

            GrpAM.ForeColor = clr(1)
            GrpAM.BackColor = clr(0)

            GrpZonas.ForeColor = clr(1)
            GrpZonas.BackColor = clr(0)

            GrpConcesiones.ForeColor = clr(1)
            GrpConcesiones.BackColor = clr(0)

            GrpProvincia.ForeColor = clr(1)
            GrpProvincia.BackColor = clr(0)

            GrpMunicipio.ForeColor = clr(1)
            GrpMunicipio.BackColor = clr(0)

            GrpCP.ForeColor = clr(1)
            GrpCP.BackColor = clr(0)

            BarTotalTerritorio.Glyph = My.Resources.Resources.ttcheckicon2
        End If
#End Region
        esBtnIncremento = False
        ' f and t carry the start and end of the range in two text forms. Only strString ends up
        ' in the statistics insert.
        Dim f As New NorraNix.Fecha
        Dim t As New NorraNix.Fecha

        ' Or evaluates all four counts. If any list has no selection, the report stops. With an
        ' export folder set, no message is shown, and the method still ends because the Else
        ' branch is skipped.
        If Dev_LstAñoDesde.SelectedItems.Count = 0 Or Dev_LstAñoHasta.SelectedItems.Count = 0 Or Dev_LstMesDesde.SelectedItems.Count = 0 Or Dev_LstMesHasta.SelectedItems.Count = 0 Then
            BarBtnVentas.Enabled = True
            Cursor.Current = Cursors.Default
            CloseProgressPanel(dxFrmSplash)
            If exportConsulta.Carpeta = "" Then
                MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
                BarBtnVentas.Enabled = True
                Exit Sub
            End If
        Else
            ' The start is always day 1 of the chosen month, written as #dd/mm/yyyy#.
            f.strDate = "#01/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "/" & Dev_LstAñoDesde.SelectedItem.ToString & "#"
            ' The end uses day 28 because every month has one. For month number 2 and year 2024,
            ' this gives "#28/2/2024#", and the Date built below cannot fail for February.
            t.strDate = "#28/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "/" & Dev_LstAñoHasta.SelectedItem.ToString & "#"

            'Control para evitar fallo si se hace "Ultimas consulta"
            f.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "-" & "01"
            ' Year-month-day form of the same bounds, for example "2024-2-28". This is the text
            ' written to the statistics table.
            t.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "-" & "28"

            'Control para que la fecha inicio no sea mayor que la fecha final
            Dim fInicio As New Date(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
            ' Convert.ToInt32 throws if a list item or the month number is not numeric text. Since
            ' the end date uses day 28, a range whose start and end are the same month passes the
            ' comparison below.
            Dim fFin As New Date(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 28)
            ' A start month after the end month stops the report. With an export folder set, the
            ' message is skipped and the method ends silently.
            If fInicio > fFin Then
                BarBtnVentas.Enabled = True
                Cursor.Current = Cursors.Default
                CloseProgressPanel(dxFrmSplash)
                If exportConsulta.Carpeta = "" Then
                    BarBtnVentas.Enabled = True
                    MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
                    Exit Sub
                End If
            Else

                ' These three checks run before the footer, the cube variables and the territory
                ' filters are read below.
                ComprobarSelectores()

                ComprobarCubo()

                ComprobarFechas()

                'Comprobamos que si hay algún tipo de filtro en la Geografía
                If hayFiltroGeografia() Then
                    ' This is only a notice. Execution continues and the cube is still generated.
                    MsgBox("No puede haber ningún filtro de geografía. El informe se ejecutará sin dicho filtro", MsgBoxStyle.Information, "Simmix")
                    ' The button stays disabled until the closing steps re-enable it.
                    BarBtnVentas.Enabled = False
                End If

                ' Order matters for CrearFooter: start month, start year, end month, end year, and
                ' optionally the data date.
                Dim valores = New List(Of String)
                valores.Add(Dev_LstMesDesde.SelectedItem.ToString)
                valores.Add(Dev_LstAñoDesde.SelectedItem.ToString)
                valores.Add(Dev_LstMesHasta.SelectedItem.ToString)
                valores.Add(Dev_LstAñoHasta.SelectedItem.ToString)


                ' The data date is appended only when the end month and year equal the user's
                ' latest available period.
                If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                    valores.Add(dateUser.DateDataUser)
                End If

                ' The footer text doubles as the key for matching a previously loaded query.
                filtrosConsultaActual = CrearFooter(valores)
                ' The loaded query's name is reused only if the footer and all four cube variables
                ' match exactly. Any difference clears the loaded state, so the tab falls back to
                ' the "Ventas" title.
                If filtrosConsultaActual = filtrosConsultaCargada AndAlso VarCubo.VarCuboV = Me.varV_consultaCargada AndAlso VarCubo.VarCuboM = Me.varM_consultaCargada AndAlso VarCubo.VarCuboH = Me.varH_consultaCargada AndAlso VarCubo.VarCuboF = Me.varF_consultaCargada Then
                    Me.ultimaConsulta = consultaCargada
                    Me.filtrosUltimaConsulta = filtrosConsultaCargada
                Else
                    Me.ultimaConsulta = ""
                    Me.filtrosUltimaConsulta = filtrosConsultaActual
                    Me.varV_consultaCargada = ""
                    Me.varM_consultaCargada = ""
                    Me.varH_consultaCargada = ""
                    Me.varF_consultaCargada = ""
                End If

                ' Expands an empty province selection to every listed province, and also sets both
                ' WHERE fragments, one qualified with the provincia table and one not.
                If agrTerritorio = "" Then
                    If VarTerritorio.Var_Provincia = "" And is_Geografia() Then

                        For p = 0 To Dev_LstProvincia.Items.Count - 1
                            ' Takes the code before " | " and puts it in front of the list, so the
                            ' order is reversed. Items "01 | A", "02 | B", "03 | C" give
                            ' "'03','02','01',". An item without " | " makes InStr return 0, and
                            ' Substring then throws on length -1.
                            VarTerritorio.Var_Provincia = "'" + Dev_LstProvincia.Items(p).ToString.Substring(0, InStr(Dev_LstProvincia.Items(p).ToString, " | ") - 1) + "'" & "," & VarTerritorio.Var_Provincia
                        Next p

                        If VarTerritorio.Var_Provincia <> "" Then
                            ' Drops the trailing comma so the list can go straight inside IN
                            ' (...).
                            VarTerritorio.Var_Provincia = Strings.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            VarConsultas.WhereT = " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                            VarConsultas.WhereM = " idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        End If
                    End If
                End If

                VarConsultas.SenderName = BarMenuEfectividad.Name

                ' Saltar is set only when no geography filter of any kind is active and the region
                ' is "00". It then blocks the second fill-in below.
                If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                    VarConsultas.Saltar = True
                End If

                ' Second fill-in, for when no finer territory filter is set. Unlike the first, it
                ' fills Var_Provincia but leaves WhereT and WhereM untouched.
                If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False AndAlso VarTerritorio.Var_Provincia = "" Then

                    For p = 0 To Dev_LstProvincia.Items.Count - 1
                        VarTerritorio.Var_Provincia = "'" + Dev_LstProvincia.Items(p).ToString.Substring(0, InStr(Dev_LstProvincia.Items(p).ToString, " | ") - 1) + "'" & "," & VarTerritorio.Var_Provincia
                    Next p

                    If VarTerritorio.Var_Provincia <> "" Then
                        VarTerritorio.Var_Provincia = Strings.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                    End If
                End If

                ' Quoted so the brand can be used as an SQL string value.
                VarProducto.Var_Marca = "'" + UserInfo.NombreMarcaVentas + "'"

                Application.DoEvents()
                ' Runs synchronously. The code after it reads UserInfo.NumReg and
                ' GenerarCubosDev.Pgrid.
                generarCuboSincrono()

                ' No rows and not an export-button request: only the statistics row is written,
                ' and no tab is opened.
                If UserInfo.NumReg = 0 And barBtnGenerarDev.Name <> frmExportacionConsultas.BtnCubeExcel.Name Then
                    Application.DoEvents()
                    Cursor.Current = Cursors.Default
                    BarBtnVentas.Enabled = True
                    CloseProgressPanel(dxFrmSplash)

                    With UserInfo
                        .LastQuery = Now
                        ' Doubling single quotes keeps each text inside its SQL literal. Replacing
                        ' commas with dots keeps decimals valid when the culture uses a decimal
                        ' comma. For example, ExecutionTime 1500 becomes 1.5 and BytesReceived
                        ' 2048 becomes 2.
                        MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") &
                        "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & Replace(f.strString, "'", "''") & "','" & Replace(t.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000.0, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000.0, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000.0, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024.0, ",", ".") & ")", False, "<PASSWORD>", "Table", UserInfo.DataBase)
                    End With

                    Exit Sub
                End If

                Dim nombrePest As String = ""

                ' The tab title starts from the matched loaded query name, or "Ventas" when none
                ' matched.
                If ultimaConsulta = "" Then
                    nombrePest = "Ventas "
                Else
                    nombrePest = ultimaConsulta & " "
                End If

                ' The counter rises on every report, so titles stay distinct. A loaded query named
                ' "Margen" with IdPest at 4 gives "Margen 5".
                IdPest = IdPest + 1

                nombrePest = nombrePest & IdPest

                DevTab = New DevExpress.XtraTab.XtraTabPage
                DevTab.Text = nombrePest.ToString

                ' The window is shown when there is no export path, or when a path exists but is
                ' marked as not to export. A real export runs without opening the report window.
                If exportConsulta.Ruta = "" OrElse (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar = True) Then
                    With frmInformesDev

                        .Show()

                        ' Forecast reports use orange text. Other reports use dark blue.
                        If isPrevisiones Then
                            DevTab.ForeColor = Color.FromArgb(255, 156, 86)
                        Else
                            DevTab.ForeColor = Color.FromArgb(14, 66, 121)
                        End If
                        .XtraTab.TabPages.Add(DevTab)

                        Dim backColor As Color = Color.White
                        If isPrevisiones Then
                            .XtraTab.ForeColor = Color.FromArgb(255, 156, 86)
                        Else
                            .XtraTab.ForeColor = Color.FromArgb(14, 66, 121)
                        End If


                        ' These two dark themes get a light gray tab background instead of white.
                        If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                            backColor = Color.LightGray
                        End If

                        .XtraTab.BackColor = backColor

                        ' Each report button is enabled according to the user's permissions.
                        .HabilitarBotones(UserInfo.OpenCloseReport)
                        .BtnGraphics.Enabled = UserInfo.Graficos
                        .BtnExcel.Enabled = UserInfo.ExpExcel
                        .BtnEmail.Enabled = UserInfo.Email
                        ' Moves the pivot grid into the new tab. A control has a single parent, so
                        ' it leaves any previous container.
                        DevTab.Controls.Add(GenerarCubosDev.Pgrid)

                        ' The chart is bound to the grid only when graphics are checked. The
                        ' selection handler is called directly to draw the chosen chart type.
                        If .ChkGraphics.Checked = True Then
                            .GrpChart.Visible = True

                            If .ChkGraphics.Checked Then
                                .ChartDev.Series.Clear()
                                .ChartDev.DataSource = GenerarCubosDev.Pgrid
                                .OpcionesGrafico(GenerarCubosDev.Pgrid)
                                .CmbChart_SelectedIndexChanged(Nothing, Nothing)
                            End If
                        End If

                        .Focus()
                    End With
                End If

                ' Only SqlException is caught, and it is dropped without a message. Any other
                ' exception leaves the method before the final cleanup runs.
                Try
                    GenerarCubosDev.Pgrid.Dock = DockStyle.Fill

                    Dim timeSpan = UserInfo.EndQuery - UserInfo.StartQuery
                    ' Converts milliseconds to seconds, so 2500 ms is stored as 2.5.
                    UserInfo.LastQueryTime = timeSpan.TotalMilliseconds / 1000

                    Dim valoresPie = New List(Of String)
                    valoresPie.Add(Dev_LstMesDesde.SelectedItem.ToString)
                    valoresPie.Add(Dev_LstAñoDesde.SelectedItem.ToString)
                    valoresPie.Add(Dev_LstMesHasta.SelectedItem.ToString)
                    valoresPie.Add(Dev_LstAñoHasta.SelectedItem.ToString)


                    If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                        valoresPie.Add(dateUser.DateDataUser)
                    End If

                    With UserInfo
                        .LastQuery = Now

                        ' Each cube variable is replaced with "" when it is Nothing, because
                        ' calling .ToString.Replace on Nothing below would throw.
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

                        MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString.Replace("'", "''") &
                        "','" & VarCubo.VarCuboM.ToString.Replace("'", "''") & "','" & Replace(f.strString, "'", "''") & "','" & Replace(t.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000.0, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000.0, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000.0, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024.0, ",", ".") & ")", False, "<PASSWORD>", "Table", UserInfo.DataBase)
                    End With



                    ' Export mode: the grid is optionally expanded, then written to Ruta unless
                    ' marked as not to export.
                    If exportConsulta.Carpeta <> "" Then
                        If exportConsulta.Expand Then
                            GenerarCubosDev.Pgrid.ExpandAll()
                        End If

                        If exportConsulta.SinExportar = False Then

                            If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then
                                ' The existing file is removed first, so the export writes a fresh
                                ' file in its place.
                                My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)
                            End If

                            ' The path needs at least three characters, or Substring throws.
                            ' "datos.xls" gives "xls", while "datos.xlsx" gives "lsx" and takes
                            ' the pivot grid's own save. The comparison is case-sensitive.
                            Dim ext As String = exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3)

                            If ext = "xls" Then
                                Try
                                    Export.ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)
                                Catch ex As Exception
                                    ' A failed export shows the path and the method goes on to the
                                    ' closing steps.
                                    MsgBox("ERROR " & exportConsulta.Ruta)
                                End Try
                            Else
                                Try
                                    GenerarCubosDev.Pgrid.SavePivotGridToFile(exportConsulta.Ruta, True)
                                Catch ex As Exception
                                    MsgBox("ERROR " & exportConsulta.Ruta)
                                End Try

                            End If

                        End If
                    End If

                Catch ex As System.Data.SqlClient.SqlException
                End Try

                ' Invoked directly with no sender, even when the report window was not shown.
                frmInformesDev.BtnCubeOrdderecha_Click(Nothing, Nothing)
                Application.DoEvents()

                Cursor.Current = Cursors.Default
                BarBtnVentas.Enabled = True

                ' The panel is closed after the tab and export work, so it stays visible for the
                ' whole run.
                CloseProgressPanel(dxFrmSplash)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The button does not run a report itself. It opens the PopVentas menu at the mouse position.
    ''' </summary>
    Private Sub BarBtnVentas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnVentas.ItemClick
        PopVentas.ShowPopup(Cursor.Position)
    End Sub
#End Region

End Class
