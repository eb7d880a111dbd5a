' Handles the button that builds a daily normalized increment and projection cube. It checks the
' user's selections, builds a new pivot grid with generarCuboSincrono and logs query statistics
' with WebDs.MyReader. It then shows the grid in a new tab of frmInformesDev, writes it to a file,
' or both, depending on exportConsulta. The handler reads and writes shared state in UserInfo,
' VarCubo, VarTerritorio, exportConsulta and GenerarCubosDev.Pgrid. Each exit path that shows a
' message re-enables the button and closes the progress panel it opened.
Imports System.Deployment.Application
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.PivotGridField
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.Data
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars
Imports NorraNix
Imports PELRAVEL_Base

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub BarBtnIncDiarioNorm_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnIncDiarioNorm.ItemClick
        Dim progressHandle = ShowProgressPanel(Me)
        Cursor.Current = Cursors.WaitCursor
        informe = ""
        BarBtnIncDiarioNorm.Enabled = False
        ' The check after cube generation reads NumReg, so it is reset to zero before this run.
        UserInfo.NumReg = 0

        ' With warnings enabled, a True result from MostrarAdvertencias(20) cancels the run, so
        ' the UI state set above is undone before leaving.
        If (UserInfo.OpcionAdvertencias = True AndAlso frmPass_new.MostrarAdvertencias(20) = True) Then
            BarBtnIncDiarioNorm.Enabled = True
            Cursor.Current = Cursors.Default
            CloseProgressPanel(progressHandle)
            Exit Sub
        End If


        ' Lets the progress panel and wait cursor paint before the checks below block the UI
        ' thread.
        Application.DoEvents()

        ' A True result means the chosen regions share provinces. The question defaults to No
        ' (Button2), and answering No cancels the run.
        If ComprobarRegiones() = True Then
            If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.No Then BarBtnIncDiarioNorm.Enabled = True : CloseProgressPanel(progressHandle) : Exit Sub
        End If

        ' Both grouping strings are cleared so the two checks that follow rebuild them from the
        ' current selection.
        agrProducto = "" : agrTerritorio = ""
        ComprobarAgrupadosProducto()
        ComprobarAgrupadosTerritorio()

        esBtnIncremento = True

        ComprobarCubo()


        ' The cube layout strings are searched by substring, and only the first matching case
        ' runs. With an export folder set, no message is shown and the method ends without
        ' building the cube.
        If VarCubo.VarCuboF.Contains("G.Nivel") Or VarCubo.VarCuboH.Contains("G.Nivel") Or VarCubo.VarCuboV.Contains("G.Nivel") Then
            If (exportConsulta.Carpeta = "") Then
                MsgBox("No se puede calcular la proyección con dimensiones de Geotipos.", MsgBoxStyle.Information, "Simmix")
                BarBtnIncDiarioNorm.Enabled = True
                CloseProgressPanel(progressHandle)
                Exit Sub
            End If
        ElseIf VarCubo.VarCuboF.Contains("Habitat") Or VarCubo.VarCuboH.Contains("Habitat") Or VarCubo.VarCuboV.Contains("Habitat") Then
            If (exportConsulta.Carpeta = "") Then
                MsgBox("No se puede calcular la proyección con la dimensión habitat.", MsgBoxStyle.Information, "Simmix")
                BarBtnIncDiarioNorm.Enabled = True
                CloseProgressPanel(progressHandle)
                Exit Sub
            End If
        ElseIf is_AlgunaDefinicionAño() Then
            If (exportConsulta.Carpeta = "") Then
                MsgBox("No se puede calcular la proyección con alguna definición de año de usuario.", MsgBoxStyle.Information, "Simmix")
                BarBtnIncDiarioNorm.Enabled = True
                CloseProgressPanel(progressHandle)
                Exit Sub
            End If
        Else
            ' Time dimensions and measures are removed first, so the empty check below only counts
            ' the other dimensions. That is why the message says time dimensions are not counted.
            EliminarDimensionesTiempoYMedidas()


            If VarCubo.VarCuboV = "" And VarCubo.VarCuboH = "" Then
                If (exportConsulta.Carpeta = "") Then
                    MsgBox("Tiene que haber al menos una dimensión en 'Vertical' u 'Horizontal'. No se tienen en cuenta las dimensiones relacionadas con Tiempos", MsgBoxStyle.Information, "Simmix")
                    BarBtnIncDiarioNorm.Enabled = True
                    CloseProgressPanel(progressHandle)
                    Exit Sub
                End If
            Else

                ComprobarSelectores()

                If (UserInfo.todasProvincias = False) Then
                    ' With no territory filter at all and region "00", Saltar is set. This also
                    ' blocks the province list from being filled below.
                    If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                        VarConsultas.Saltar = True
                    End If

                    If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False Then
                        If VarTerritorio.Var_Provincia = "" Then
                            For i As Integer = 0 To Dev_LstProvincia.Items.Count - 1
                                ' Items have the form "code | name". InStr is 1-based, so
                                ' subtracting 1 gives the code's length. For "28 | X", InStr
                                ' returns 4 and the code is "28". Each code is put in front of the
                                ' list, so items A then B give "'B','A',".
                                VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString().Substring(0, InStr(Dev_LstProvincia.Items(i).ToString(), " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                            Next

                            ' Drops the trailing comma left by the loop.
                            If VarTerritorio.Var_Provincia <> "" Then VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                        End If
                    End If
                End If

                ' All four time lists (year from, year to, month from, month to) need a selection
                ' before any dates are built.
                If (Dev_LstAñoDesde.SelectedItems.Count = 0) Or (Dev_LstAñoHasta.SelectedItems.Count = 0) Or (Dev_LstMesDesde.SelectedItems.Count = 0) Or (Dev_LstMesHasta.SelectedItems.Count = 0) Then
                    If (exportConsulta.Carpeta = "") Then
                        MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix") : BarBtnIncDiarioNorm.Enabled = True
                        CloseProgressPanel(progressHandle)
                        Exit Sub
                    End If
                Else

                    Dim final As Fecha
                    Dim Inicio As Fecha
                    Inicio = New Fecha
                    final = New Fecha

                    ' The start is always day 1 of the chosen month. strDate holds a date literal
                    ' between # signs, and strString holds year-month-day text used in the
                    ' statistics rows.
                    Inicio.strDate = "#01/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "/" & Dev_LstAñoDesde.SelectedItem.ToString & "#"
                    ' The end day is fixed at 28 because every month has one. A March to May range
                    ' therefore runs from March 1 to May 28.
                    final.strDate = "#28/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "/" & Dev_LstAñoHasta.SelectedItem.ToString & "#"

                    Inicio.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "-" & "01"
                    final.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "-" & "28"

                    Dim DateFrom As New DateTime(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString()), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString())), 1)
                    ' Day 28 keeps this constructor valid even when February is chosen.
                    Dim DateTo As New DateTime(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString()), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString())), 28)

                    Dim texto As String
                    texto = CalcularTituloReport()
                    Application.DoEvents()

                    ' A fresh grid is created for each run, because it is later placed in its own
                    ' tab and must not be shared with earlier tabs.
                    GenerarCubosDev.Pgrid = New PivotGridControl

                    generarCuboSincrono()

                    ' No rows were returned and the run did not come from the export button. The
                    ' query is still logged, but no tab is created.
                    If UserInfo.NumReg = 0 And barBtnGenerarDev.Name <> frmExportacionConsultas.BtnCubeExcel.Name Then
                        Application.DoEvents()
                        Cursor.Current = Cursors.Default
                        BarBtnIncDiarioNorm.Enabled = True

                        UserInfo.LastQuery = Now()
                        ' Single quotes are doubled so text values stay inside their SQL literals.
                        ' Commas become dots so numbers stay valid SQL numbers under comma-decimal
                        ' cultures. For example, an execution time of 1500 gives 1,5 on such a
                        ' system, which is written as 1.5. Times are divided by 1000 and bytes by
                        ' 1024.
                        WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(UserInfo.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(UserInfo.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(Funciones.sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") & "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & Replace(Inicio.strString, "'", "''") & "','" & Replace(final.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & UserInfo.NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(UserInfo.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

                        CloseProgressPanel(progressHandle)
                        Exit Sub
                    End If

                    Dim texto_tab As String = ""
                    ' The caption starts from the last query name plus a space, or from the report
                    ' title when there is none. The running tab counter is added after it, so
                    ' "Ventas" with counter 4 becomes "Ventas 5".
                    If ultimaConsulta = "" Then
                        texto_tab = texto
                    Else
                        texto_tab = ultimaConsulta & " "
                    End If


                    IdPest = IdPest + 1

                    texto_tab = texto_tab & IdPest


                    DevTab = New DevExpress.XtraTab.XtraTabPage
                    DevTab.Text = texto_tab.ToString()

                    ' diasTranscurridos and diasTotales are shared fields set elsewhere. For
                    ' example, they give "Días laborables: 12 de 21".
                    Dim Var_Comentarios As String = "Incremento Diario Normalizado y Proyección. Días laborables: " & diasTranscurridos & " de " & diasTotales
                    Dim FechaDatoReal As Date = dateUser.DateDataUserFormat

                    Var_Comentarios = Var_Comentarios & "    Dato real: " & FechaDatoReal.ToLongDateString

                    ' The caption built above is replaced here by the working-day summary and the
                    ' real-data date.
                    DevTab.Text = Var_Comentarios

                    ' The tab is shown when there is no export path, or when there is one but
                    ' SinExportar asks for display only.
                    If exportConsulta.Ruta = "" Or (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar = True) Then
                        With frmInformesDev
                            .LookAndFeel.SkinName = UserInfo.Tema
                            .LookAndFeel.UseDefaultLookAndFeel = False

                            .Show()

                            ' Forecast cubes get an orange tab colour, and others get a dark blue
                            ' one.
                            If isPrevisiones = True Then
                                DevTab.ForeColor = Color.FromArgb(255, 156, 86)
                            Else
                                DevTab.ForeColor = Color.FromArgb(14, 66, 121)
                            End If


                            .XtraTab.TabPages.Add(DevTab)

                            Dim Color_FondoDev As Color = Color.Red

                            If isPrevisiones = True Then
                                .XtraTab.ForeColor = Color.FromArgb(255, 156, 86)
                            Else
                                .XtraTab.ForeColor = Color.FromArgb(14, 66, 121)
                            End If

                            ' These two themes get a light grey background instead of red.
                            If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                                Color_FondoDev = Color.LightGray
                            End If

                            .XtraTab.BackColor = Color_FondoDev

                            ' Report, chart, Excel and email buttons follow the user's permissions
                            ' in UserInfo.
                            .HabilitarBotones(UserInfo.OpenCloseReport)

                            .BtnGraphics.Enabled = UserInfo.Graficos
                            .BtnExcel.Enabled = UserInfo.ExpExcel
                            .BtnEmail.Enabled = UserInfo.Email

                            ' The grid becomes the tab's content. If the chart option is on, the
                            ' chart is rebound to this grid and the chart-type handler is called
                            ' directly to redraw it.
                            DevTab.Controls.Add(GenerarCubosDev.Pgrid)
                            If .ChkGraphics.Checked = True Then
                                .GrpChart.Visible = True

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


                    ' Only SqlException is caught here, and it is ignored. Any other exception
                    ' from the statistics insert or the export leaves this method.
                    Try

                        GenerarCubosDev.Pgrid.Dock = DockStyle.Fill

                        ' Query time is stored in seconds, so 2500 ms becomes 2.5. The statistics
                        ' insert below uses this value.
                        Dim TimeDiff As TimeSpan = UserInfo.EndQuery - UserInfo.StartQuery
                        UserInfo.LastQueryTime = TimeDiff.TotalMilliseconds / 1000

                        Dim Dates As List(Of String) = New List(Of String)

                        Dates.Add(Dev_LstMesDesde.SelectedItem.ToString())
                        Dates.Add(Dev_LstAñoDesde.SelectedItem.ToString())
                        Dates.Add(Dev_LstMesHasta.SelectedItem.ToString())
                        Dates.Add(Dev_LstAñoHasta.SelectedItem.ToString())

                        ' The user's real-data date is added only when the chosen end month and
                        ' year match the last period the user can see.
                        If Funciones.GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString()) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString() = UserInfo.AñoHasta Then
                            Dates.Add(dateUser.DateDataUser)
                        End If


                        UserInfo.LastQuery = Now()

                        ' Nothing is replaced with an empty string because the insert below calls
                        ' ToString on these fields, which would throw on Nothing.
                        If VarCubo.VarCuboV Is Nothing Then VarCubo.VarCuboV = ""
                        If VarCubo.VarCuboH Is Nothing Then VarCubo.VarCuboH = ""
                        If VarCubo.VarCuboF Is Nothing Then VarCubo.VarCuboF = ""
                        If VarCubo.VarCuboM Is Nothing Then VarCubo.VarCuboM = ""

                        ' This logs the same columns as the empty-result insert, but with this
                        ' run's LastQueryTime.
                        WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(UserInfo.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(UserInfo.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(Funciones.sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString().Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString().Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString().Replace("'", "''") & "','" & VarCubo.VarCuboM.ToString().Replace("'", "''") & "','" & Replace(Inicio.strString, "'", "''") & "','" & Replace(final.strString, "'", "''") & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & UserInfo.NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(UserInfo.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)


                        ' Export mode: the grid is fully expanded when requested, and an existing
                        ' file at the target path is deleted before writing.
                        If exportConsulta.Carpeta <> "" Then
                            If (exportConsulta.Expand) Then
                                GenerarCubosDev.Pgrid.ExpandAll()
                            End If


                            If exportConsulta.SinExportar = False Then
                                If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then
                                    My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)
                                End If
                                ' The last three characters choose the writer. "a.xls" goes to
                                ' Export.ExportCube, while "a.xlsx" ends in "lsx" and goes to
                                ' SavePivotGridToFile. Either failure shows the path in a message
                                ' and does not stop the method.
                                If exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3) = "xls" Then
                                    Try
                                        Export.ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)
                                    Catch ex As Exception
                                        MsgBox("ERROR " & exportConsulta.Ruta, MsgBoxStyle.OkOnly)
                                    End Try
                                Else
                                    Try
                                        GenerarCubosDev.Pgrid.SavePivotGridToFile(exportConsulta.Ruta, True)
                                    Catch ex As Exception
                                        MsgBox("ERROR " & exportConsulta.Ruta, MsgBoxStyle.OkOnly)
                                    End Try
                                End If
                            End If


                        End If
                    Catch ex As SqlException

                    End Try

                    ' Restores the cursor and button and closes the progress panel once the tab or
                    ' export is finished.
                    Application.DoEvents()
                    Cursor.Current = Cursors.Default
                    BarBtnIncDiarioNorm.Enabled = True
                    CloseProgressPanel(progressHandle)
                End If
            End If
        End If
    End Sub

End Class
