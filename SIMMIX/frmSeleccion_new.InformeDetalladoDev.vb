' Builds a detailed report from a month/year range picked in four list boxes and shows it as a
' pivot grid in a new tab of frmInformesDev, or writes it to a file. Control runs in a fixed
' order: reset the total toggles and group colours, validate the dates, compare the current filter
' footer with the loaded query, build province filters into the shared VarTerritorio and
' VarConsultas state, then call generarCuboSincrono. Its results, UserInfo.NumReg and
' GenerarCubosDev.Pgrid, decide what happens next. An empty result is only logged to the
' statistics table. Otherwise the grid is placed in a tab, logged, and optionally exported
' according to exportConsulta.
Imports DevExpress
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports Microsoft.VisualBasic.PowerPacks
Imports Nevron.Wizard
Imports DevExpress.Export
Imports DevExpress.XtraEditors.Filtering.Templates
Imports System.Runtime.CompilerServices
Imports System.Net.Security
Imports DevExpress.Office.Crypto
Imports DevExpress.XtraSplashScreen
Imports NorraNix
Imports PELRAVEL_Base.WebDs
Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Consulta Devengado"

    Private Sub InformeDetalladoDev()

        Dim cancelarConsulta As Boolean
        ' The overlay progress panel handle is kept in a local so the exit paths further down can
        ' close the same panel.
        Dim splashHandle As IOverlaySplashScreenHandle = Nothing
        splashHandle = ShowProgressPanel(Me)

        LimpiarCubo()
        ' Sets the shared informe field to the detailed-report key before any validation can leave
        ' the method.
        informe = "InfDetallado"

        Cursor.Current = Cursors.WaitCursor

        BarBtnVentas.Enabled = False
        ' The record counter is reset because the check after generarCuboSincrono reads NumReg = 0
        ' as an empty result.
        UserInfo.NumReg = 0

        If cancelarConsulta Then
            BarBtnVentas.Enabled = True
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' DoEvents lets the wait cursor and progress panel paint before the blocking checks and
        ' the cube build.
        Application.DoEvents()

        If ComprobarRegiones() Then
            ' The default button is Button2 (No), so pressing Enter cancels. Cancelling restores
            ' the button and cursor and closes the panel before leaving.
            If DevExpress.XtraEditors.XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                BarBtnVentas.Enabled = True
                Cursor.Current = Cursors.Default
                CloseProgressPanel(splashHandle)
                Exit Sub
            End If
        End If


        ' Both aggregation keys are cleared. An empty agrTerritorio is one of the conditions for
        ' building the province list from Dev_LstProvincia below.
        agrProducto = ""
        agrTerritorio = ""


        ' Switches off the total-by-product toggle, restores the six territory group boxes to
        ' white text on blue (72,125,187) and resets the toggle's icon.
        If BarTotalProducto.Checked = True Then

            BarTotalProducto.Checked = False

            Dim myColor(2) As System.Drawing.Color
            myColor(0) = System.Drawing.Color.FromArgb(72, 125, 187)
            myColor(1) = System.Drawing.Color.White
            myColor(2) = System.Drawing.Color.Red

            GrpAM.ForeColor = myColor(1)
            GrpAM.BackColor = myColor(0)
            GrpZonas.ForeColor = myColor(1)
            GrpZonas.BackColor = myColor(0)
            GrpConcesiones.ForeColor = myColor(1)
            GrpConcesiones.BackColor = myColor(0)
            GrpProvincia.ForeColor = myColor(1)
            GrpProvincia.BackColor = myColor(0)
            GrpMunicipio.ForeColor = myColor(1)
            GrpMunicipio.BackColor = myColor(0)
            GrpCP.ForeColor = myColor(1)
            GrpCP.BackColor = myColor(0)

            BarTotalProducto.Glyph = My.Resources.tpicon

        End If

        ' Same reset for the total-by-territory toggle with its own icon. Both blocks can run, and
        ' they leave the groups in the same colours.
        If BarTotalTerritorio.Checked = True Then

            BarTotalTerritorio.Checked = False

            Dim myColor(2) As System.Drawing.Color
            myColor(0) = System.Drawing.Color.FromArgb(72, 125, 187)
            myColor(1) = System.Drawing.Color.White
            myColor(2) = System.Drawing.Color.Red

            GrpAM.ForeColor = myColor(1)
            GrpAM.BackColor = myColor(0)
            GrpZonas.ForeColor = myColor(1)
            GrpZonas.BackColor = myColor(0)
            GrpConcesiones.ForeColor = myColor(1)
            GrpConcesiones.BackColor = myColor(0)
            GrpProvincia.ForeColor = myColor(1)
            GrpProvincia.BackColor = myColor(0)
            GrpMunicipio.ForeColor = myColor(1)
            GrpMunicipio.BackColor = myColor(0)
            GrpCP.ForeColor = myColor(1)
            GrpCP.BackColor = myColor(0)

            BarTotalTerritorio.Glyph = My.Resources.ttcheckicon2

        End If

        esBtnIncremento = False
        Dim fechaInicial = New Fecha
        Dim fechaFinal = New Fecha

        ' Or evaluates all four counts, and any empty list stops the report. The message and Exit
        ' Sub happen only when exportConsulta.Carpeta is empty. With a folder set, the method
        ' skips the Else and ends without a report or a message.
        If Dev_LstAñoDesde.SelectedItems.Count = 0 Or Dev_LstAñoHasta.SelectedItems.Count = 0 Or Dev_LstMesDesde.SelectedItems.Count = 0 Or Dev_LstMesHasta.SelectedItems.Count = 0 Then
            BarBtnVentas.Enabled = True
            Cursor.Current = Cursors.Default
            CloseProgressPanel(splashHandle)
            If exportConsulta.Carpeta = "" Then
                MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
                BarBtnVentas.Enabled = True
                Exit Sub
            End If
        Else
            ' The range runs from day 1 of the start month to day 28 of the end month, and 28 is
            ' valid in every month. For year 2023 and a month number of 03, strDate is
            ' #01/03/2023# and strString is 2023-03-01.
            fechaInicial.strDate = "#01/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "/" & Dev_LstAñoDesde.SelectedItem.ToString & "#"
            fechaFinal.strDate = "#28/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "/" & Dev_LstAñoHasta.SelectedItem.ToString & "#"

            fechaInicial.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "-01"
            fechaFinal.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "-28"

            ' These Date values are only used to check the order. Convert.ToInt32 needs
            ' NumeroDesdeMes to return numeric text. Example: March 2023 to February 2023 compares
            ' 1 Mar 2023 with 28 Feb 2023 and is rejected. A single month is accepted.
            Dim fechaDesde = New Date(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
            Dim fechaHasta = New Date(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 28)

            ' As with the missing-selection case, the error is shown and the method exits only
            ' when no export folder is set.
            If fechaDesde > fechaHasta Then
                BarBtnVentas.Enabled = True
                Cursor.Current = Cursors.Default
                CloseProgressPanel(splashHandle)
                If exportConsulta.Carpeta = "" Then
                    BarBtnVentas.Enabled = True
                    MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
                    Exit Sub
                End If
            Else

                ComprobarSelectores()
                ComprobarCubo()
                ComprobarFechas()

                ' The user is told the report runs without the geography filter. The sales button
                ' stays disabled here and is re-enabled on the completion paths below.
                If hayFiltroGeografia() Then
                    MsgBox("No puede haber ningún filtro de geografía. El informe se ejecutará sin dicho filtro", MsgBoxStyle.Information, "Simmix")
                    BarBtnVentas.Enabled = False
                End If

                ' The footer key is made of the four selected month and year strings. DateDataUser
                ' is added when the end month and year match UserInfo's latest period, so a range
                ' ending there produces a different key.
                Dim listaDeFechas As New List(Of String)

                listaDeFechas.Add(Dev_LstMesDesde.SelectedItem.ToString)
                listaDeFechas.Add(Dev_LstAñoDesde.SelectedItem.ToString)
                listaDeFechas.Add(Dev_LstMesHasta.SelectedItem.ToString)
                listaDeFechas.Add(Dev_LstAñoHasta.SelectedItem.ToString)


                If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                    listaDeFechas.Add(dateUser.DateDataUser)
                End If

                filtrosConsultaActual = CrearFooter(listaDeFechas)

                ' The loaded query name is reused only when the footer and all four cube variables
                ' match what was loaded. Otherwise the loaded values are cleared, so this
                ' comparison fails until another query is loaded.
                If filtrosConsultaActual = filtrosConsultaCargada AndAlso VarCubo.VarCuboV = varV_consultaCargada AndAlso VarCubo.VarCuboM = varM_consultaCargada AndAlso VarCubo.VarCuboH = varH_consultaCargada AndAlso VarCubo.VarCuboF = varF_consultaCargada Then
                    ultimaConsulta = consultaCargada
                    filtrosUltimaConsulta = filtrosConsultaCargada
                Else
                    'Si hay cambios de filtros entre la consulta cargada y actual, se reinician las variables de consulta cargada
                    ultimaConsulta = ""
                    filtrosUltimaConsulta = filtrosConsultaActual
                    varV_consultaCargada = ""
                    varM_consultaCargada = ""
                    varH_consultaCargada = ""
                    varF_consultaCargada = ""
                End If

                ' With no territory aggregation and no chosen province, every province in
                ' Dev_LstProvincia is collected. Each item must contain " | ", and the code before
                ' it is taken. For "28 | Madrid", InStr returns 3, and Substring(0, 2) gives 28.
                ' Items are prepended, so items A then B build 'B','A', with a trailing comma.
                If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then ' --Si solo se desea total AM

                    For i = 0 To Dev_LstProvincia.Items.Count - 1

                        VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia

                    Next

                    If VarTerritorio.Var_Provincia <> "" Then
                        ' Left drops the trailing comma. Both WHERE fragments end in "and" so that
                        ' further conditions can be appended. WhereT qualifies the column with
                        ' provincia and WhereM does not.
                        VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                        VarConsultas.WhereT = " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        VarConsultas.WhereM = " idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    End If

                End If

                VarConsultas.SenderName = BarMenuEfectividad.Name

                ' Saltar is set to True only when no territory value is set and the region is
                ' "00". The next block is skipped when Saltar is True.
                If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                    VarConsultas.Saltar = True
                End If

                ' On this path the full province list is filled into Var_Provincia in the same
                ' way, but WhereT and WhereM are left unchanged.
                If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And VarConsultas.Saltar = False Then
                    If VarTerritorio.Var_Provincia = "" Then
                        For i = 0 To Dev_LstProvincia.Items.Count - 1
                            VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                        Next
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                        End If
                    End If
                End If


                ' The brand is wrapped in single quotes so it can go straight into SQL text.
                VarProducto.Var_Marca = "'" & UserInfo.NombreMarcaVentas & "'"

                Application.DoEvents()

                ' The call runs synchronously, so NumReg and GenerarCubosDev.Pgrid are ready when
                ' the next line reads them.
                generarCuboSincrono()

                ' An empty result is only logged, unless the sender's name matches the Excel
                ' export button on frmExportacionConsultas. In that case it goes down the display
                ' and export path.
                If UserInfo.NumReg = 0 And barBtnGenerarDev.Name <> frmExportacionConsultas.BtnCubeExcel.Name Then
                    Application.DoEvents()
                    Cursor.Current = Cursors.Default

                    BarBtnVentas.Enabled = True
                    CloseProgressPanel(splashHandle)
                    With UserInfo
                        .LastQuery = Now
                        ' The duration is converted from milliseconds to seconds. For example,
                        ' 2500 ms is stored as 2.5.
                        .LastQueryTime = (.EndQuery - .StartQuery).TotalMilliseconds / 1000
                        ' Text values have their quotes doubled. Numbers have any comma replaced
                        ' by a dot, so under a comma-decimal culture 2,5 is sent as 2.5.
                        ' BytesReceived / 1024 gives kilobytes.
                        MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") & "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & fechaInicial.strString & "','" & fechaFinal.strString & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "<password>", "Table", UserInfo.DataBase)
                    End With
                Else

                    Dim titulo = ""

                    ' The tab title is "Ventas " or the loaded query name, followed by the
                    ' incremented IdPest. For example, the third report with no loaded query is
                    ' titled "Ventas 3".
                    If ultimaConsulta = "" Then
                        titulo = "Ventas "
                    Else
                        titulo = ultimaConsulta & " "
                    End If

                    IdPest += 1
                    titulo &= IdPest

                    DevTab = New DevExpress.XtraTab.XtraTabPage
                    DevTab.Text = titulo.ToString

                    ' The report form is shown when there is no export file, or when one is set
                    ' but SinExportar is True. A plain file export never opens the form.
                    If exportConsulta.Ruta = "" OrElse (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar = True) Then

                        With frmInformesDev

                            .Show()

                            ' Forecast reports get orange tab text and other reports get dark
                            ' blue.
                            If isPrevisiones Then
                                DevTab.ForeColor = Color.FromArgb(255, 156, 86)
                            Else
                                DevTab.ForeColor = Color.FromArgb(14, 66, 121)
                            End If

                            .XtraTab.TabPages.Add(DevTab)

                            Dim c As New Color
                            c = Color.White

                            If isPrevisiones Then
                                .XtraTab.ForeColor = Color.FromArgb(255, 156, 86)
                            Else
                                .XtraTab.ForeColor = Color.FromArgb(14, 66, 121)
                            End If

                            ' Two dark themes get a light gray tab background instead of white.
                            If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                                c = Color.LightGray
                            End If

                            .XtraTab.BackColor = c

                            ' Report buttons follow the user's permissions in UserInfo.
                            .HabilitarBotones(UserInfo.OpenCloseReport)
                            .BtnGraphics.Enabled = UserInfo.Graficos
                            .BtnExcel.Enabled = UserInfo.ExpExcel
                            .BtnEmail.Enabled = UserInfo.Email

                            ' The same grid instance is later expanded and exported, so it must be
                            ' the one generarCuboSincrono filled.
                            DevTab.Controls.Add(GenerarCubosDev.Pgrid)

                            ' The chart is cleared, bound to the grid and redrawn only while the
                            ' graphics checkbox is ticked.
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

                    ' This Try only catches SqlException, and such errors are dropped without a
                    ' message.
                    Try
                        GenerarCubosDev.Pgrid.Dock = DockStyle.Fill

                        Dim StrDate As TimeSpan = UserInfo.EndQuery - UserInfo.StartQuery
                        UserInfo.LastQueryTime = StrDate.TotalMilliseconds / 1000

                        Dim listaDeFechasEstadistica As New List(Of String)

                        listaDeFechasEstadistica.Add(Dev_LstMesDesde.SelectedItem.ToString)
                        listaDeFechasEstadistica.Add(Dev_LstAñoDesde.SelectedItem.ToString)
                        listaDeFechasEstadistica.Add(Dev_LstMesHasta.SelectedItem.ToString)
                        listaDeFechasEstadistica.Add(Dev_LstAñoHasta.SelectedItem.ToString)

                        ' The list repeats the footer rule above: four selections, plus
                        ' DateDataUser at the latest period.
                        If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                            listaDeFechasEstadistica.Add(dateUser.DateDataUser)
                        End If

                        Try
                        With UserInfo
                            .LastQuery = Now
                            'Variables MultiCubo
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

                            ' This insert matches the empty-result log above. A SqlException here
                            ' is shown to the user, and the export still runs.
                            MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboM.ToString.Replace("'", "''") & "','" & fechaInicial.strString & "','" & fechaFinal.strString & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "<password>", "Table", UserInfo.DataBase)

                        End With
                        Catch ex As SqlException
                            MsgBox("ERROR " + ex.Message, MsgBoxStyle.Critical, "Simmix")
                        End Try

                        ' The export only happens when a folder is set. ExpandAll opens every
                        ' pivot level before saving when exportConsulta.Expand is set.
                        If exportConsulta.Carpeta <> "" Then

                            If exportConsulta.Expand Then
                                GenerarCubosDev.Pgrid.ExpandAll()
                            End If

                            If exportConsulta.SinExportar = False Then

                                ' exportConsulta.Ruta -> nombre del archivo 
                                '*.xls o *.xlsx

                                If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then
                                    ' Any existing file is deleted first, so the save always
                                    ' writes a fresh file.
                                    My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)
                                End If

                                ' The last three characters choose the writer. A path ending in
                                ' "xls" goes to ExportCube. Anything else, such as ".xlsx" ending
                                ' in "lsx", goes to SavePivotGridToFile. Failures only show the
                                ' path.
                                If exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3) = "xls" Then
                                    Try
                                        ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)
                                    Catch ex As Exception
                                        MsgBox("ERROR " + exportConsulta.Ruta)
                                    End Try
                                Else
                                    Try
                                        GenerarCubosDev.Pgrid.SavePivotGridToFile(exportConsulta.Ruta, True)
                                    Catch ex As Exception
                                        MsgBox("ERROR " + exportConsulta.Ruta)
                                    End Try

                                End If

                            End If
                        End If

                    Catch ex As SqlException

                    End Try

                    ' This is called on frmInformesDev even when the form was not shown for a
                    ' file-only export.
                    frmInformesDev.BtnCubeOrdderecha_Click(Nothing, Nothing)

                    Application.DoEvents()
                    Cursor.Current = Cursors.Default

                    BarBtnVentas.Enabled = True

                    ' The display path finishes by closing the progress panel opened at the start.
                    CloseProgressPanel(splashHandle)
                End If
            End If
        End If

    End Sub

#End Region

End Class
