Imports System.Data.SqlClient
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports PELRAVEL_Base
Imports NorraNix


Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Produces the report tagged "InfPumpOut" through the same sequence as InformePumpIn, with the
    ''' later steps nested in Else branches instead of following early exits. After locking the
    ''' tiles, it checks the region overlap and the period, runs the three Comprobar checks, builds
    ''' the footer and fills province filters, then calls generarCuboSincrono. A zero NumReg logs
    ''' the run and exits; otherwise GenerarCubosDev.Pgrid is placed in a new frmInformesDev tab or
    ''' exported. Shared fields such as VarTerritorio, VarConsultas, VarCubo, IdPest and the
    ''' loaded-query values are read and rewritten, so each run affects the next.
    ''' </summary>
    Private Sub InformePumpOut()
        Dim salir As Boolean
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Stored in the shared informe field so that the report kind is recorded before the
            ' tiles are locked.
            informe = "InfPumpOut"
            ' Both report tiles and the concession navigator are locked while DoEvents runs, so no
            ' second report can start meanwhile.
            GenerarPumpIn.Tile.Enabled = False
            GenerarPumpOut.Tile.Enabled = False
            NavConcesiones.Enabled = False
            ' NumReg starts at zero, so the test after the cube query sees only this run's count.
            UserInfo.NumReg = 0
            If salir Then
                GenerarPumpIn.Tile.Enabled = True
                GenerarPumpOut.Tile.Enabled = True
                NavConcesiones.Enabled = True
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Application.DoEvents()
            ' Answering No to the shared-provinces warning (the default button) restores the
            ' controls and leaves before any filter is modified.
            If ComprobarRegiones() Then
                If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                    Exit Sub
                End If
            End If
            ' The groupings are cleared, and each active total toggle is turned off, with the
            ' zone, concession, province, municipality and postcode headers reset to white on blue
            ' (72,125,187) and the standard glyph.
            agrProducto = ""
            agrTerritorio = ""
            If BarTotalProducto.Checked Then
                BarTotalProducto.Checked = False
                Dim colores(2) As Color
                colores(0) = Color.FromArgb(72, 125, 187)
                colores(1) = Color.White
                colores(2) = Color.Red
                GrpZonas.ForeColor = colores(1)
                GrpZonas.BackColor = colores(0)
                GrpConcesiones.ForeColor = colores(1)
                GrpConcesiones.BackColor = colores(0)
                GrpProvincia.ForeColor = colores(1)
                GrpProvincia.BackColor = colores(0)
                GrpMunicipio.ForeColor = colores(1)
                GrpMunicipio.BackColor = colores(0)
                GrpCP.ForeColor = colores(1)
                GrpCP.BackColor = colores(0)
                BarTotalProducto.Glyph = My.Resources.Total_Prod
            End If
            If BarTotalTerritorio.Checked Then
                BarTotalTerritorio.Checked = False
                Dim colores(2) As Color
                colores(0) = Color.FromArgb(72, 125, 187)
                colores(1) = Color.White
                colores(2) = Color.Red
                GrpZonas.ForeColor = colores(1)
                GrpZonas.BackColor = colores(0)
                GrpConcesiones.ForeColor = colores(1)
                GrpConcesiones.BackColor = colores(0)
                GrpProvincia.ForeColor = colores(1)
                GrpProvincia.BackColor = colores(0)
                GrpMunicipio.ForeColor = colores(1)
                GrpMunicipio.BackColor = colores(0)
                GrpCP.ForeColor = colores(1)
                GrpCP.BackColor = colores(0)
                BarTotalTerritorio.Glyph = My.Resources.Total_Terr
            End If
            esBtnIncremento = False
            Dim dHasta, dDesde As NorraNix.Fecha
            dHasta = New NorraNix.Fecha
            dDesde = New NorraNix.Fecha
            If Dev_LstAñoDesde.SelectedItems.Count = 0 Or Dev_LstAñoHasta.SelectedItems.Count = 0 Or Dev_LstMesDesde.SelectedItems.Count = 0 Or Dev_LstMesHasta.SelectedItems.Count = 0 Then
                ' In export mode (Carpeta set), a missing month or year ends the run without a
                ' message box and without unlocking the tiles.
                If exportConsulta.Carpeta = "" Then
                    MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                End If
                Exit Sub
            Else
                ' The start is day 01 and the end day 28 of the chosen months. For year Y and
                ' month number N, these give "#01/N/Y#" and "Y-N-01" for the start, and "#28/N/Y#"
                ' and "Y-N-28" for the end.
                dDesde.strDate = "#01/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString()) & "/" & Dev_LstAñoDesde.SelectedItem.ToString() & "#"
                dHasta.strDate = "#28/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString()) & "/" & Dev_LstAñoHasta.SelectedItem.ToString() & "#"
                dDesde.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString()) & "-01"
                dHasta.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString()) & "-28"
            End If
            ' Day 28 is valid for every month, so the end DateTime never fails on a short month.
            ' Choosing the same month at both ends passes the comparison.
            Dim FechaD As New DateTime(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString())), 1)
            Dim FechaH As New DateTime(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString())), 28)
            If FechaD > FechaH Then
                If exportConsulta.Carpeta = "" Then
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                    MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
                End If
                Exit Sub
            Else
                ' The three Comprobar checks run only after the period has passed validation.
                ComprobarSelectores()
                ComprobarCubo()
                ComprobarFechas()
                ' The footer input is the from-month, from-year, to-month and to-year. The data
                ' date is added only when the end period equals UserInfo.MesHasta and
                ' UserInfo.AñoHasta and the date exists.
                Dim lst As New List(Of String)
                lst.Add(Dev_LstMesDesde.SelectedItem.ToString())
                lst.Add(Dev_LstAñoDesde.SelectedItem.ToString())
                lst.Add(Dev_LstMesHasta.SelectedItem.ToString())
                lst.Add(Dev_LstAñoHasta.SelectedItem.ToString())
                If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString()) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString() = UserInfo.AñoHasta Then
                    If Not IsNothing(dateUser.DateDataUser) Then lst.Add(dateUser.DateDataUser)
                End If
                filtrosConsultaActual = CrearFooter(lst)
                ' A full match of footer and VarCubo values with the saved query reuses its name
                ' for the tab. A mismatch clears the saved V, M, H and F values.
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
                ' With no grouping and no province chosen in a geography cube, all listed
                ' provinces are used. The code before " | " in each item is prepended, so for
                ' items AB and CD the result is "'CD','AB'" once the trailing comma is cut, and
                ' WhereT and WhereM are then built from it.
                If agrTerritorio = "" Then
                    If VarTerritorio.Var_Provincia = "" And is_Geografia() Then
                        For i As Integer = 0 To Dev_LstProvincia.Items.Count - 1
                            VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                        Next
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            VarConsultas.WhereT = " provincia.idprov in (" + VarTerritorio.Var_Provincia + ") and"
                            VarConsultas.WhereM = " idprov in (" + VarTerritorio.Var_Provincia + ") and"
                        End If
                    End If
                End If
                ' This marks the run to skip the province fill-in below when nothing territorial
                ' is selected and the region is "00".
                If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                    VarConsultas.Saltar = True
                End If
                ' For is_Not_Geografia_SIN_Provincia cubes, the province list is filled the same
                ' way, but no Where clauses are written.
                If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And Not VarConsultas.Saltar Then
                    If VarTerritorio.Var_Provincia = "" Then
                        For i As Integer = 0 To Dev_LstProvincia.Items.Count - 1
                            VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                        Next
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                        End If
                    End If
                End If
                ' The brand becomes a single quoted literal. DoEvents repaints the form before the
                ' blocking cube generation.
                VarProducto.Var_Marca = "'" & UserInfo.nombreMarca & "'"
                Application.DoEvents()
                Me.generarCuboSincrono()
                ' No rows were returned: the run is logged, the controls are restored, and the
                ' method exits without a tab or an export.
                If UserInfo.NumReg = 0 Then
                    Application.DoEvents()
                    Cursor.Current = Cursors.Default
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                    With UserInfo
                        .LastQuery = Now()
                        ' Strings have their single quotes doubled. The numbers are scaled to
                        ' seconds and KB, and any culture decimal comma is replaced by "." so
                        ' that, for example, 2500 ms is logged as 2.5. LastQueryTime here still
                        ' holds the previous run's value.
                        WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") & "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & Replace(dDesde.strString, "'", "''") & "','" & Replace(dHasta.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace(((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000), ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace((estadisticas.BytesReceived / 1024), ",", ".") & ")", False, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
                    End With
                    Exit Sub
                Else
                    Dim etiquetaDev As String = ""
                    ' The title uses the reused query name or "Ventas ", plus the incremented
                    ' IdPest, so an IdPest of 7 yields "Ventas 8".
                    If ultimaConsulta = "" Then etiquetaDev = "Ventas " Else etiquetaDev = ultimaConsulta + " "
                    IdPest += 1
                    etiquetaDev = etiquetaDev + IdPest.ToString
                    DevTab = New DevExpress.XtraTab.XtraTabPage
                    DevTab.Text = etiquetaDev
                    ' The tab is shown unless an export path is set with SinExportar false.
                    If exportConsulta.Ruta = "" OrElse (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar) Then
                        Dim frm = frmInformesDev
                        frm.Show()
                        ' Forecast runs colour the tab and the tab strip orange (255,156,86), and
                        ' other runs dark blue (14,66,121). The two dark themes switch the strip
                        ' background to light gray.
                        If isPrevisiones Then
                            DevTab.ForeColor = Color.FromArgb(255, 156, 86)
                        Else
                            DevTab.ForeColor = Color.FromArgb(14, 66, 121)
                        End If
                        frm.XtraTab.TabPages.Add(DevTab)
                        Dim colorFondo As Color = Color.White
                        If isPrevisiones Then
                            frm.XtraTab.ForeColor = Color.FromArgb(255, 156, 86)
                        Else
                            frm.XtraTab.ForeColor = Color.FromArgb(14, 66, 121)
                        End If
                        If UserInfo.Tema = "DevExpress Dark Style" OrElse UserInfo.Tema = "Office 2010 Black" Then colorFondo = Color.LightGray
                        frm.XtraTab.BackColor = colorFondo
                        ' Permissions drive button availability before the shared pivot grid is
                        ' moved into the new tab. A control can have one parent, so the grid
                        ' leaves any previous tab.
                        frm.HabilitarBotones(UserInfo.OpenCloseReport)
                        frm.BtnGraphics.Enabled = UserInfo.Graficos
                        frm.BtnExcel.Enabled = UserInfo.ExpExcel
                        frm.BtnEmail.Enabled = UserInfo.Email
                        frm.cargarInformationInCube()
                        DevTab.Controls.Add(GenerarCubosDev.Pgrid)
                        ' If graphics are on, the chart is rebound to the grid and redrawn through
                        ' a direct call to the chart-type handler.
                        If frm.ChkGraphics.Checked Then
                            frm.GrpChart.Visible = True
                            If frm.ChkGraphics.Checked Then
                                frm.ChartDev.Series.Clear()
                                frm.ChartDev.DataSource = GenerarCubosDev.Pgrid
                                frm.OpcionesGrafico(GenerarCubosDev.Pgrid)
                                frm.CmbChart_SelectedIndexChanged(Nothing, Nothing)
                            End If
                        End If
                        frm.Focus()
                    End If
                    ' Only SqlException is swallowed here, so a failed log insert does not stop
                    ' the closing steps. Other errors go to the outer Catch.
                    Try
                        GenerarCubosDev.Pgrid.Dock = DockStyle.Fill
                        ' The query duration in seconds is stored before being written to the log.
                        Dim t As TimeSpan = UserInfo.EndQuery - UserInfo.StartQuery
                        UserInfo.LastQueryTime = t.TotalMilliseconds / 1000
                        Dim lstFiltros As New List(Of String)
                        lstFiltros.Add(Dev_LstMesDesde.SelectedItem.ToString())
                        lstFiltros.Add(Dev_LstAñoDesde.SelectedItem.ToString())
                        lstFiltros.Add(Dev_LstMesHasta.SelectedItem.ToString())
                        lstFiltros.Add(Dev_LstAñoHasta.SelectedItem.ToString())
                        If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString()) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString() = UserInfo.AñoHasta Then
                            lstFiltros.Add(dateUser.DateDataUser)
                        End If
                        With UserInfo
                            .LastQuery = Now()
                            ' Nothing values become "" because the String.Replace calls in the
                            ' insert would throw on them.
                            If VarCubo.VarCuboV Is Nothing Then VarCubo.VarCuboV = ""
                            If VarCubo.VarCuboH Is Nothing Then VarCubo.VarCuboH = ""
                            If VarCubo.VarCuboF Is Nothing Then VarCubo.VarCuboF = ""
                            If VarCubo.VarCuboM Is Nothing Then VarCubo.VarCuboM = ""
                            WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboM.ToString.Replace("'", "''") & "','" & Replace(dDesde.strString, "'", "''") & "','" & Replace(dHasta.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace(((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000), ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace((estadisticas.BytesReceived / 1024), ",", ".") & ")", False, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
                        End With
                        ' In export mode, the grid is expanded if requested and written to Ruta,
                        ' after any existing file at that path is deleted.
                        If exportConsulta.Carpeta <> "" Then
                            If exportConsulta.Expand Then
                                GenerarCubosDev.Pgrid.ExpandAll()
                            End If
                            If Not exportConsulta.SinExportar Then
                                If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)
                                ' The format is chosen from the last three characters of Ruta:
                                ' "xls" uses Export.ExportCube, and anything else, such as a path
                                ' ending in "xlsx", uses SavePivotGridToFile. Errors show only the
                                ' path.
                                If exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3) = "xls" Then
                                    Try
                                        Export.ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)
                                    Catch ex As Exception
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
                    Catch ex As SqlException
                    End Try
                End If
                ' Reached after both the display and the export branches, before the tiles are
                ' unlocked. It is not reached on the date-validation exits.
                frmInformesDev.BtnCubeOrdderecha_Click(Nothing, Nothing)
                GenerarPumpIn.Tile.Enabled = True
                GenerarPumpOut.Tile.Enabled = True
                NavConcesiones.Enabled = True
            End If
        Catch ex As Exception
            ' Unhandled failures are shown as a message, and the locked controls are released.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
            GenerarPumpIn.Tile.Enabled = True
            GenerarPumpOut.Tile.Enabled = True
            NavConcesiones.Enabled = True
        Finally
            ' Finally runs on every Exit Sub too, so the cursor and the drop-down are always
            ' reset.
            Application.DoEvents()
            Cursor.Current = Cursors.Default
            TileNavPane1.HideDropDownWindow()
        End Try
    End Sub
End Class
