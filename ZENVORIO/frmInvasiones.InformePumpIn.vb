Imports System.Runtime.InteropServices
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraMap
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPrinting
Imports DevExpress.Export
Imports DevExpress.XtraEditors.ItemHighlightEdit
Imports DevExpress.XtraBars
Imports DevExpress.XtraSpreadsheet
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.OleDb
Imports DalroVan
Imports NorraNix
Imports _WM
Imports PELRAVEL_Base.WebDs
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraTab

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the report tagged "InfPumpIn" and either shows it in a new tab of frmInformesDev or
    ''' exports it to exportConsulta.Ruta. It locks the report tiles and the concession navigator,
    ''' checks the region overlap and the selected period, then runs ComprobarSelectores,
    ''' ComprobarCubo and ComprobarFechas. Next it builds the footer text and fills the province
    ''' filters in the shared VarTerritorio and VarConsultas state before calling
    ''' generarCuboSincrono, which fills GenerarCubosDev.Pgrid. Each run that reaches the query is
    ''' logged to estadisticasOnline, whether or not rows came back. The Finally block resets the
    ''' cursor and hides the TileNavPane1 drop-down on every exit, including each Exit Sub.
    ''' </summary>
    Private Sub InformePumpIn()
        Dim Cancelar As Boolean
        Cursor.Current = Cursors.WaitCursor
        Try
            ' Kept in the shared informe field; InformePumpOut stores "InfPumpOut" at the same
            ' point.
            informe = "InfPumpIn"
            ' The tiles and the navigator stay disabled while the method runs, so no second report
            ' can start while Application.DoEvents is pumping messages. The exit paths below turn
            ' them back on.
            Me.GenerarPumpIn.Tile.Enabled = False
            Me.GenerarPumpOut.Tile.Enabled = False
            NavConcesiones.Enabled = False
            ' NumReg is reset so that the zero test after generarCuboSincrono reflects this run
            ' only. If nothing raises it, the empty-result path is taken.
            UserInfo.NumReg = 0
            If Cancelar Then
                GenerarPumpIn.Tile.Enabled = True
                GenerarPumpOut.Tile.Enabled = True
                NavConcesiones.Enabled = True
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            Application.DoEvents()
            ' A True result means the chosen regions share provinces. The warning defaults to No
            ' (Button2), and answering No restores the controls and leaves before any query state
            ' is changed.
            If ComprobarRegiones() Then
                Dim DialogRes As DialogResult
                DialogRes = XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                If DialogRes = Windows.Forms.DialogResult.No Then
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                    Exit Sub
                End If
            End If
            ' Both groupings are cleared before the filters are rebuilt. The province fill-in
            ' below runs only while agrTerritorio is still empty.
            agrProducto = ""
            agrTerritorio = ""

            ' If the product-total toggle is on, it is switched off, and the five territory group
            ' headers go back to white text on the blue (72,125,187) background with the
            ' Total_Prod glyph. The next block does the same for the territory-total toggle.
            If BarTotalProducto.Checked Then
                BarTotalProducto.Checked = False
                Dim theme_Color() As System.Drawing.Color

                ReDim theme_Color(2)
                theme_Color(0) = Color.FromArgb(72, 125, 187)
                theme_Color(1) = Color.White
                theme_Color(2) = Color.Red
                GrpZonas.ForeColor = theme_Color(1)
                GrpZonas.BackColor = theme_Color(0)

                GrpConcesiones.ForeColor = theme_Color(1)
                GrpConcesiones.BackColor = theme_Color(0)

                GrpProvincia.ForeColor = theme_Color(1)
                GrpProvincia.BackColor = theme_Color(0)

                GrpMunicipio.ForeColor = theme_Color(1)
                GrpMunicipio.BackColor = theme_Color(0)

                GrpCP.ForeColor = theme_Color(1)
                GrpCP.BackColor = theme_Color(0)
                BarTotalProducto.Glyph = My.Resources.Total_Prod
            End If
            If BarTotalTerritorio.Checked Then
                BarTotalTerritorio.Checked = False
                Dim theme_Color() As System.Drawing.Color

                ReDim theme_Color(2)
                theme_Color(0) = Color.FromArgb(72, 125, 187)
                theme_Color(1) = Color.White
                theme_Color(2) = Color.Red
                GrpZonas.ForeColor = theme_Color(1)
                GrpZonas.BackColor = theme_Color(0)

                GrpConcesiones.ForeColor = theme_Color(1)
                GrpConcesiones.BackColor = theme_Color(0)

                GrpProvincia.ForeColor = theme_Color(1)
                GrpProvincia.BackColor = theme_Color(0)

                GrpMunicipio.ForeColor = theme_Color(1)
                GrpMunicipio.BackColor = theme_Color(0)

                GrpCP.ForeColor = theme_Color(1)
                GrpCP.BackColor = theme_Color(0)
                BarTotalTerritorio.Glyph = My.Resources.Total_Terr
            End If
            esBtnIncremento = False

            Dim FechaDes As NorraNix.Fecha = New NorraNix.Fecha()
            Dim FechaHas As NorraNix.Fecha = New NorraNix.Fecha()
            'Si no hay más de un periodo de tiempo, volvemos.
            If Dev_LstAñoDesde.SelectedItems.Count = 0 Or
                    Dev_LstAñoHasta.SelectedItems.Count = 0 Or
                    Dev_LstMesDesde.SelectedItems.Count = 0 Or
                    Dev_LstMesHasta.SelectedItems.Count = 0 Then
                ' When an export folder is set, a missing period ends the run silently, with no
                ' message box and without re-enabling the tiles.
                If exportConsulta.Carpeta = "" Then
                    MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                End If
                Exit Sub
            End If
            ' For year Y and a month whose NumeroDesdeMes result is N, strDate becomes "#01/N/Y#"
            ' and strString becomes "Y-N-01". The end date uses day 28 in both forms.
            FechaDes.strDate = "#01/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "/" & Dev_LstAñoDesde.SelectedItem.ToString & "#"
            FechaHas.strDate = "#28/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "/" & Dev_LstAñoHasta.SelectedItem.ToString & "#"
            FechaDes.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "-01"
            FechaHas.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "-28"

            ' Day 28 exists in every month, so the end Date can be built for any month, February
            ' included. Picking the same month and year for both ends is accepted, because day 1
            ' precedes day 28.
            Dim FechaDesde As Date = New Date(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
            Dim FechaHasta As Date = New Date(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 28)
            If FechaDesde > FechaHasta Then
                If exportConsulta.Carpeta = "" Then
                    GenerarPumpIn.Tile.Enabled = True
                    GenerarPumpOut.Tile.Enabled = True
                    NavConcesiones.Enabled = True
                    MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
                End If
                Exit Sub
            End If
            ' These checks run only once the period is known to be valid, and before the footer
            ' and the territory filters are computed.
            ComprobarSelectores()

            ComprobarCubo()

            ComprobarFechas()

            ' The list holds the from-month, from-year, to-month and to-year, in that order. The
            ' user's data date is appended only when the end month and year equal
            ' UserInfo.MesHasta and UserInfo.AñoHasta and that date is set.
            Dim FechasConsultaSeleccionadas As List(Of String) = New List(Of String)
            FechasConsultaSeleccionadas.Add(Dev_LstMesDesde.SelectedItem.ToString)
            FechasConsultaSeleccionadas.Add(Dev_LstAñoDesde.SelectedItem.ToString)
            FechasConsultaSeleccionadas.Add(Dev_LstMesHasta.SelectedItem.ToString)
            FechasConsultaSeleccionadas.Add(Dev_LstAñoHasta.SelectedItem.ToString)

            If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta AndAlso Not IsNothing(dateUser.DateDataUser) Then
                FechasConsultaSeleccionadas.Add(dateUser.DateDataUser)
            End If

            ' If the footer and all four VarCubo values match those saved for the loaded query,
            ' its name and filters are reused for the tab title. Any difference clears the saved
            ' cube values, so later runs cannot match them until they are set again.
            filtrosConsultaActual = CrearFooter(FechasConsultaSeleccionadas)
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

            ' With no province chosen and is_Geografia true, every province in Dev_LstProvincia
            ' becomes the filter. The code is the text before " | ": for "AB | Name", InStr gives
            ' 3, so Substring(0, 2) yields "AB". Codes are prepended, so items AB then CD give
            ' "'CD','AB',", and the trailing comma is cut before WhereT and WhereM are built. An
            ' item without " | " makes InStr return 0, and Substring then throws into the outer
            ' Catch.
            If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                For I As Integer = 0 To Me.Dev_LstProvincia.Items.Count - 1
                    VarTerritorio.Var_Provincia = "'" + Dev_LstProvincia.Items.Item(I).ToString.Substring(0, InStr(Dev_LstProvincia.Items.Item(I).ToString, " | ") - 1) + "'," + VarTerritorio.Var_Provincia
                Next

                If VarTerritorio.Var_Provincia <> "" Then
                    VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, (Len(VarTerritorio.Var_Provincia) - 1))
                    VarConsultas.WhereT = " provincia.idprov in (" + VarTerritorio.Var_Provincia + ") and"
                    VarConsultas.WhereM = " idprov in (" + VarTerritorio.Var_Provincia + ") and"
                End If
            End If
            ' Saltar is set when a non-geography cube has no territory level chosen and the region
            ' is "00". It then blocks the province fill-in that follows.
            If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                VarConsultas.Saltar = True
            End If
            ' This is the same province-list fill-in for cubes where
            ' is_Not_Geografia_SIN_Provincia holds, except that WhereT and WhereM are left
            ' untouched.
            If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False AndAlso VarTerritorio.Var_Provincia = "" Then
                For I As Integer = 0 To Me.Dev_LstProvincia.Items.Count - 1
                    VarTerritorio.Var_Provincia = "'" + Dev_LstProvincia.Items.Item(I).ToString.Substring(0, InStr(Dev_LstProvincia.Items.Item(I).ToString, " | ") - 1) + "'," + VarTerritorio.Var_Provincia
                Next


                If VarTerritorio.Var_Provincia <> "" Then

                    VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, (Len(VarTerritorio.Var_Provincia) - 1))
                End If
            End If

            'Marca (Producto).
            VarProducto.Var_Marca = "'" + UserInfo.nombreMarca + "'"
            ' The brand is wrapped as one quoted SQL literal just above. DoEvents lets the form
            ' repaint before the synchronous cube query holds the UI thread.
            Application.DoEvents()
            generarCuboSincrono()
            ' A zero count after the query means no rows. The run is still logged, and the method
            ' then leaves without creating a tab or exporting.
            If UserInfo.NumReg = 0 Then
                Application.DoEvents()
                Cursor.Current = Cursors.Default
                GenerarPumpIn.Tile.Enabled = True
                GenerarPumpOut.Tile.Enabled = True
                NavConcesiones.Enabled = True
                With UserInfo
                    .LastQuery = Now()
                    ' Text values have single quotes doubled inside their SQL literals. Each
                    ' number is scaled (milliseconds to seconds, bytes to KB) and converted with
                    ' the current culture, and any "," is then swapped for "." so it reads as a
                    ' SQL decimal: 1500 ms gives "1,5", then "1.5". LastQueryTime is not
                    ' recomputed on this path.
                    MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") & "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & Replace(FechaDes.strString, "'", "''") & "','" & Replace(FechaHas.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)

                End With
                Exit Sub
            End If
            ' The tab title is "Ventas " or the reused query name, followed by the incremented
            ' IdPest. For example, an IdPest of 4 gives "Ventas 5".
            Dim strTitPeriodo As String = ""
            If ultimaConsulta = "" Then
                strTitPeriodo = "Ventas "
            Else
                strTitPeriodo = ultimaConsulta & " "
            End If
            IdPest = IdPest + 1
            strTitPeriodo = strTitPeriodo & IdPest
            DevTab = New XtraTabPage
            DevTab.Text = strTitPeriodo.ToString
            ' The tab is shown unless a real export is requested. With SinExportar true, the grid
            ' is displayed even though an export path is set.
            If exportConsulta.Ruta = "" OrElse (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar = True) Then
                With frmInformesDev
                    .Show()
                    If isPrevisiones Then
                        ' Forecast runs (isPrevisiones) use orange (255,156,86) for the tab and
                        ' the tab strip, and other runs use dark blue (14,66,121). The two dark
                        ' themes get a light gray strip background.
                        DevTab.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(86, Byte), Integer))
                    Else
                        DevTab.ForeColor = System.Drawing.Color.FromArgb(14, 66, 121)
                    End If
                    .XtraTab.TabPages.Add(DevTab)
                    Dim BackColorXttab As Color = System.Drawing.Color.White
                    If isPrevisiones Then
                        .XtraTab.ForeColor = System.Drawing.Color.FromArgb(255, 156, 86)
                    Else
                        .XtraTab.ForeColor = System.Drawing.Color.FromArgb(14, 66, 121)

                    End If
                    If UserInfo.Tema = "DevExpress Dark Style" OrElse UserInfo.Tema = "Office 2010 Black" Then
                        BackColorXttab = System.Drawing.Color.LightGray
                    End If
                    .XtraTab.BackColor = BackColorXttab
                    ' Button availability follows the user's permission flags, and it is set
                    ' before the grid is attached.
                    .HabilitarBotones(UserInfo.OpenCloseReport)
                    .BtnGraphics.Enabled = UserInfo.Graficos
                    .BtnExcel.Enabled = UserInfo.ExpExcel
                    .BtnEmail.Enabled = UserInfo.Email
                    .cargarInformationInCube()
                    ' The single shared GenerarCubosDev.Pgrid instance goes into the new tab. A
                    ' WinForms control has one parent, so adding it here takes it off any earlier
                    ' tab.
                    DevTab.Controls.Add(GenerarCubosDev.Pgrid)
                    Application.DoEvents()
                    ' With graphics enabled, the chart is rebound to the pivot grid and redrawn by
                    ' calling the chart-type handler directly, with no sender.
                    If .ChkGraphics.Checked Then
                        .GrpChart.Visible = True
                        If .ChkGraphics.Checked Then
                            .ChartDev.Series.Clear()
                            .ChartDev.DataSource = GenerarCubosDev.Pgrid
                            .OpcionesGrafico(GenerarCubosDev.Pgrid)
                            .CmbChart_SelectedIndexChanged(Nothing, Nothing)
                        End If
                    End If
                    .Visible = True
                    .Focus()
                    Application.DoEvents()
                    .Refresh()
                End With
            End If
            ' Only SqlException is caught here, and it is ignored, so a logging failure still lets
            ' the closing steps run. Other exceptions reach the outer Catch.
            Try
                GenerarCubosDev.Pgrid.Dock = DockStyle.Fill
                ' The elapsed query time is converted to seconds here so that the log row below
                ' carries this run's value.
                Dim Dif As TimeSpan = UserInfo.EndQuery - UserInfo.StartQuery
                UserInfo.LastQueryTime = Dif.TotalMilliseconds / 1000
                Dim FechasConsultaExportacion As List(Of String) = New List(Of String)
                FechasConsultaExportacion.Add(Dev_LstMesDesde.SelectedItem.ToString)
                FechasConsultaExportacion.Add(Dev_LstAñoDesde.SelectedItem.ToString)
                FechasConsultaExportacion.Add(Dev_LstMesHasta.SelectedItem.ToString)
                FechasConsultaExportacion.Add(Dev_LstAñoHasta.SelectedItem.ToString)
                If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                    FechasConsultaExportacion.Add(dateUser.DateDataUser)
                End If


                With UserInfo
                    .LastQuery = Now()
                    ' Values that are Nothing become "", because the String.Replace calls in the
                    ' insert would otherwise throw.
                    If VarCubo.VarCuboV Is Nothing Then VarCubo.VarCuboV = ""
                    If VarCubo.VarCuboH Is Nothing Then VarCubo.VarCuboH = ""
                    If VarCubo.VarCuboF Is Nothing Then VarCubo.VarCuboF = ""
                    If VarCubo.VarCuboM Is Nothing Then VarCubo.VarCuboM = ""
                    MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboM.ToString.Replace("'", "''") & "','" & Replace(FechaDes.strString, "'", "''") & "','" & Replace(FechaHas.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)
                    If exportConsulta.Carpeta <> "" Then
                    End If

                End With

                ' With an export folder, the grid is optionally expanded in full and written to
                ' Ruta, after any existing file at that path is deleted.
                If exportConsulta.Carpeta <> "" Then


                    If exportConsulta.Expand Then
                        GenerarCubosDev.Pgrid.ExpandAll()

                    End If
                    If exportConsulta.SinExportar = False Then

                        If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)
                        ' Only paths whose last three characters are "xls" go through
                        ' Export.ExportCube. "report.xlsx" ends in "lsx", so it is saved with
                        ' SavePivotGridToFile instead. A Ruta shorter than three characters makes
                        ' Substring throw into the outer Catch.
                        If exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3) = "xls" Then
                            Try
                                Export.ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)
                            Catch ex As Exception
                                ' An export failure is reported with the path only and does not
                                ' stop the method.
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


            ' Runs after display or export, before the tiles are re-enabled at the end of the
            ' normal path.
            frmInformesDev.BtnCubeOrdderecha_Click(Nothing, Nothing)
            frmInformesDev.Focus()
            Cursor.Current = Cursors.Default
            GenerarPumpIn.Tile.Enabled = True
            GenerarPumpOut.Tile.Enabled = True
            NavConcesiones.Enabled = True
        Catch ex As Exception
            ' Any failure not handled above is shown as a message, and the controls are unlocked.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
            GenerarPumpIn.Tile.Enabled = True
            GenerarPumpOut.Tile.Enabled = True
            NavConcesiones.Enabled = True
        Finally
            ' Finally also runs on each Exit Sub, so the cursor and the drop-down are reset on
            ' every path.
            Application.DoEvents()
            Cursor.Current = Cursors.Default
            Me.TileNavPane1.HideDropDownWindow()
        End Try
    End Sub

End Class
