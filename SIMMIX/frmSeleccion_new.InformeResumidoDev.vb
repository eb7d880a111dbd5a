Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports NorraNix

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm



    'Variables que permiten identificar el tipo de estadisticas que se esta analizando. Cuando se ejecuta la carga de una consulta

    Private Sub InformeResumidoDev()

        ' The panel handle is kept in splscr and closed by CloseProgressPanel at the end of the
        ' path that builds the cube.
        Dim splscr = ShowProgressPanel(Me)

        ' The cube is cleared and informe is set to "InfResumido" before any validation, so both
        ' happen even when a check below exits early.
        LimpiarCubo()
        informe = "InfResumido"

        Cursor.Current = Cursors.WaitCursor
        BarBtnVentas.Enabled = False
        ' NumReg is reset so that the zero-rows test after generarCuboSincrono reflects only this
        ' run.
        UserInfo.NumReg = 0
        ' DoEvents lets the form repaint the wait cursor and the disabled sales button before the
        ' slower work starts.
        Application.DoEvents()
        'desseleccionamos los territorios
        Dev_LstProvincia.UnSelectAll()

        ' Province, municipality and postcode selections are dropped because this report runs
        ' without a geographic filter, as the message further down tells the user.
        Dev_LstMunicipio.UnSelectAll()
        Dev_LstCP.UnSelectAll()
        'compruebo que no haya regiones comunes en los elementos marcados 

        Dim comprobar = ComprobarRegiones()
        ' ComprobarRegiones returns True when the chosen regions share provinces, and the prompt
        ' defaults to No. Answering No re-enables the button and stops.
        If comprobar Then
            If XtraMessageBox.Show("Se han seleccionado regiones que contienen provincias comunes, lo que puede provocar que aparezcan datos duplicados en el cubo, ¿está seguro que quiere continuar?", "Comprobar Regiones",
                         MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                BarBtnVentas.Enabled = True
                Exit Sub
            End If
        End If
        ' agrTerritorio must be empty for the province list to be filled in further down.
        agrProducto = ""
        agrTerritorio = ""
        'ASEGURARNOS DE REINICIAR ESTAS VARIABLES
        If BarTotalProducto.Checked Then
            ' Unchecking the product total also repaints all six territory group headers as white
            ' text on RGB(72,125,187) and swaps the button's glyph back.
            BarTotalProducto.Checked = False
            'desmarcar los totales de producto y territorio.
            Dim colorpanel(2) As Color
            colorpanel(0) = Color.FromArgb(72, 125, 187)
            colorpanel(1) = Color.White
            colorpanel(2) = Color.Red

            GrpAM.ForeColor = colorpanel(1)
            GrpAM.BackColor = colorpanel(0)
            GrpZonas.ForeColor = colorpanel(1)
            GrpZonas.BackColor = colorpanel(0)
            GrpConcesiones.ForeColor = colorpanel(1)
            GrpConcesiones.BackColor = colorpanel(0)
            GrpProvincia.ForeColor = colorpanel(1)
            GrpProvincia.BackColor = colorpanel(0)
            GrpMunicipio.ForeColor = colorpanel(1)
            GrpMunicipio.BackColor = colorpanel(0)
            GrpCP.ForeColor = colorpanel(1)
            GrpCP.BackColor = colorpanel(0)
            BarTotalProducto.Glyph = My.Resources.tpicon

        End If


        ' Unchecking the territory total gives the same six group headers the same colours. Only
        ' the glyph differs from the product-total branch.
        If BarTotalTerritorio.Checked Then

            BarTotalTerritorio.Checked = False


            Dim colorpanel(2) As Color
            colorpanel(0) = Color.FromArgb(72, 125, 187)
            colorpanel(1) = Color.White
            colorpanel(2) = Color.Red

            GrpAM.ForeColor = colorpanel(1)
            GrpAM.BackColor = colorpanel(0)
            GrpZonas.ForeColor = colorpanel(1)
            GrpZonas.BackColor = colorpanel(0)
            GrpConcesiones.ForeColor = colorpanel(1)
            GrpConcesiones.BackColor = colorpanel(0)
            GrpProvincia.ForeColor = colorpanel(1)
            GrpProvincia.BackColor = colorpanel(0)
            GrpMunicipio.ForeColor = colorpanel(1)
            GrpMunicipio.BackColor = colorpanel(0)
            GrpCP.ForeColor = colorpanel(1)
            GrpCP.BackColor = colorpanel(0)

            BarTotalTerritorio.Glyph = My.Resources.ttcheckicon2


        End If
        esBtnIncremento = False
        Dim Fec As New Fecha
        Dim FecF As New Fecha
        ' If any of the four time lists has no selection, the user is warned only when no export
        ' folder is set. Otherwise neither branch runs and nothing is built.
        If Dev_LstAñoDesde.SelectedItems.Count = 0 Or Dev_LstAñoHasta.SelectedItems.Count = 0 Or Dev_LstMesDesde.SelectedItems.Count = 0 Or Dev_LstMesHasta.SelectedItems.Count = 0 Then

            If exportConsulta.Carpeta = "" Then
                MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
                BarBtnVentas.Enabled = True
                Exit Sub
            End If
        Else
            ' Dates are day-first with # delimiters. The end date always uses day 28 so that it
            ' exists in every month. For month number 3 and year 2020 the start date is
            ' #01/3/2020#.
            Fec.strDate = "#" & "01" & "/" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "/" & Dev_LstAñoDesde.SelectedItem.ToString & "#"
            FecF.strDate = "#" & "28" & "/" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "/" & Dev_LstAñoHasta.SelectedItem.ToString & "#"

            ' The strString forms are year-month-day and are the values written into the
            ' statistics rows.
            Fec.strString = Dev_LstAñoDesde.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString) & "-" & "01"
            FecF.strString = Dev_LstAñoHasta.SelectedItem.ToString & "-" & NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) & "-" & "28"

            ' These DateTime values exist only for the order check. A range inside a single month
            ' compares day 1 with day 28 and passes.
            Dim fech = New DateTime(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
            Dim fechF = New DateTime(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 28)


            If fech > fechF Then
                ' With an export folder set, a reversed range shows no message and the method ends
                ' without building a cube.
                If exportConsulta.Carpeta = "" Then
                    BarBtnVentas.Enabled = True
                    MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
                    Exit Sub
                End If
            Else


                ComprobarSelectores()
                ComprobarCubo()

                ComprobarFechas()

                ' Even when a geographic filter is found, the run continues, so the message is
                ' informational only.
                If hayFiltroGeografia() Then
                    MsgBox("No puede haber ningún filtro de geografía. El informe se ejecutará sin dicho filtro", MsgBoxStyle.Information, "Simmix")
                    Me.BarBtnVentas.Enabled = False
                End If


                ' The order is start month, start year, end month, end year. DateDataUser is
                ' appended only when the end month and year match the user's last available month.
                ' CrearFooter turns the list into the filter text that is compared with the loaded
                ' query.
                Dim fecHast As New List(Of String)
                fecHast.Add(Dev_LstMesDesde.SelectedItem.ToString)
                fecHast.Add(Dev_LstAñoDesde.SelectedItem.ToString)

                fecHast.Add(Dev_LstMesHasta.SelectedItem.ToString)
                fecHast.Add(Dev_LstAñoHasta.SelectedItem.ToString)
                If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                    fecHast.Add(dateUser.DateDataUser)
                End If
                filtrosConsultaActual = CrearFooter(fecHast)

                ' The loaded query's name is reused only if the filters and all four cube
                ' variables match it. Any difference clears the loaded values, so a later run
                ' cannot match them by accident.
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

                ' When no province is chosen and is_Geografia holds, every listed province is
                ' used. Its code is the item text before " | ", because InStr is 1-based. Codes
                ' are prepended, so items "01 | A" and "02 | B" give "'02','01'," before the
                ' trailing comma is cut. Each item must contain " | ", or Substring is given a
                ' length of -1.
                If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                    For n = 0 To Dev_LstProvincia.Items.Count - 1
                        VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(n).ToString.Substring(0, InStr(Dev_LstProvincia.Items(n).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                    Next
                    If VarTerritorio.Var_Provincia <> "" Then
                        VarTerritorio.Var_Provincia = Strings.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                        ' Both WHERE fragments end in "and" so that further conditions can follow
                        ' them.
                        VarConsultas.WhereT = " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        VarConsultas.WhereM = " idprov in (" & VarTerritorio.Var_Provincia & ") and"

                    End If
                End If
                VarConsultas.SenderName = BarMenuEfectividad.Name
                ' Saltar is only ever set to True here, when nothing territorial is chosen and the
                ' region is "00". The next block is skipped once it is True.
                If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                    VarConsultas.Saltar = True
                End If
                ' This second fill builds the same province list but leaves WhereT and WhereM
                ' untouched.
                If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" And Not VarConsultas.Saltar AndAlso VarTerritorio.Var_Provincia = "" Then
                    For n = 0 To Dev_LstProvincia.Items.Count - 1
                        VarTerritorio.Var_Provincia = "'" & Dev_LstProvincia.Items(n).ToString.Substring(0, InStr(Dev_LstProvincia.Items(n).ToString, " | ") - 1) & "'," & VarTerritorio.Var_Provincia
                    Next
                    If VarTerritorio.Var_Provincia <> "" Then VarTerritorio.Var_Provincia = Strings.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)

                End If
                VarProducto.Var_Marca = "'" & UserInfo.NombreMarcaVentas & "'"

                Application.DoEvents()

                ' sqlcubo, NumReg and estadisticas are read after this call, both in the
                ' statistics inserts and in the zero-rows test.
                generarCuboSincrono()

                ' With no rows, unless the generate button shares the export form's cube button
                ' name, the run is logged and the method returns without opening a tab.
                If UserInfo.NumReg = 0 And barBtnGenerarDev.Name <> frmExportacionConsultas.BtnCubeExcel.Name Then
                    Application.DoEvents()
                    Cursor.Current = Cursors.Default

                    BarBtnVentas.Enabled = True
                    With UserInfo
                        .LastQuery = Now
                        ' The usage row doubles single quotes in text values. Seconds come from
                        ' milliseconds divided by 1000 and kilobytes from bytes divided by 1024.
                        ' Decimal commas are replaced by dots, so a local "1,5" is written as 1.5.
                        WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & Replace(VarCubo.VarCuboV, "'", "''") & "','" & Replace(VarCubo.VarCuboH, "'", "''") & "','" & Replace(VarCubo.VarCuboF, "'", "''") & "','" & Replace(VarCubo.VarCuboM, "'", "''") & "','" & Fec.strString & "','" & FecF.strString & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
                    End With
                    Exit Sub
                End If

                ' The tab is named after the reused query, or "Ventas", followed by the
                ' incremented IdPest. With no reused query and IdPest at 3 the name is "Ventas 4".
                Dim nombre As String = ""
                If ultimaConsulta = "" Then
                    nombre = "Ventas "
                Else
                    nombre = ultimaConsulta + " "
                End If


                IdPest += 1
                nombre = nombre & IdPest
                DevTab = New DevExpress.XtraTab.XtraTabPage
                DevTab.Text = nombre.ToString
                ' The tab is shown when there is no export path, or when there is one but
                ' SinExportar is set.
                If exportConsulta.Ruta = "" OrElse (exportConsulta.Ruta <> "" AndAlso exportConsulta.SinExportar = True) Then
                    With frmInformesDev
                        .Show()

                        ' Forecast runs colour the tab text orange, RGB(255,156,86), and other
                        ' runs use dark blue, RGB(14,66,121).
                        If isPrevisiones Then
                            DevTab.ForeColor = Color.FromArgb(255, 156, 86)
                        Else
                            DevTab.ForeColor = Color.FromArgb(14, 66, 121)
                        End If


                        .XtraTab.TabPages.Add(DevTab)
                        Dim ccolor As Color = Color.White
                        If isPrevisiones Then
                            .XtraTab.ForeColor = Color.FromArgb(255, 156, 86)
                        Else
                            .XtraTab.ForeColor = Color.FromArgb(14, 66, 121)
                        End If

                        ' These two themes get a light gray tab background. Every other theme gets
                        ' white.
                        If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                            ccolor = Color.LightGray
                        End If
                        .XtraTab.BackColor = ccolor
                        ' The report buttons follow the user's permissions for open/close,
                        ' graphics, Excel and email.
                        .HabilitarBotones(UserInfo.OpenCloseReport)
                        .BtnGraphics.Enabled = UserInfo.Graficos
                        .BtnExcel.Enabled = UserInfo.ExpExcel
                        .BtnEmail.Enabled = UserInfo.Email

                        ' The shared pivot grid is placed in the new tab. The chart uses the same
                        ' grid as its data source, and the index-changed handler is called with
                        ' Nothing to redraw the chart.
                        DevTab.Controls.Add(GenerarCubosDev.Pgrid)
                        If .ChkGraphics.Checked Then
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
                ' Only SqlException is caught, and silently, so the cleanup after this block still
                ' runs in that case.
                Try
                    GenerarCubosDev.Pgrid.Dock = DockStyle.Fill
                    ' LastQueryTime is the time from StartQuery to EndQuery in seconds, and this
                    ' later insert records it.
                    UserInfo.LastQueryTime = (UserInfo.EndQuery - UserInfo.StartQuery).TotalMilliseconds / 1000

                    Dim fecHast1 As New List(Of String)
                    fecHast1.Add(Dev_LstMesDesde.SelectedItem.ToString)
                    fecHast1.Add(Dev_LstAñoDesde.SelectedItem.ToString)

                    fecHast1.Add(Dev_LstMesHasta.SelectedItem.ToString)
                    fecHast1.Add(Dev_LstAñoHasta.SelectedItem.ToString)
                    If GetNumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString) = UserInfo.MesHasta AndAlso Dev_LstAñoHasta.SelectedItem.ToString = UserInfo.AñoHasta Then
                        fecHast1.Add(dateUser.DateDataUser)
                    End If

                    With UserInfo
                        .LastQuery = Now

                        ' Each cube variable that is Nothing becomes "", because the insert below
                        ' calls ToString.Replace on all four.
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

                        WebDs.MyReader("Insert into administracionOnline.dbo.estadisticasOnline values ('" & Replace(.IdUser, "'", "''") & "','','" & Replace(UserInfo.Product, "'", "''") & "','" & Replace(.DataBase, "'", "''") & "',getdate(),getdate(),'" & Replace(sqlcubo, "'", "''") & "','" & VarCubo.VarCuboV.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboH.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboF.ToString.Replace("'", "''") & "','" & VarCubo.VarCuboM.ToString.Replace("'", "''") & "','" & Fec.strString & "','" & FecF.strString & "','" & Replace(UserInfo.tableQuery, "'", "''") & "'," & .NumReg & "," & Replace(estadisticas.ExecutionTime / 1000, ",", ".") & "," & Replace((estadisticas.ConnectionTime - estadisticas.NetworkServerTime) / 1000, ",", ".") & "," & Replace(estadisticas.ConnectionTime / 1000, ",", ".") & "," & Replace(.LastQueryTime, ",", ".") & "," & Replace(estadisticas.BytesReceived / 1024, ",", ".") & ")", False, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
                    End With

                    ' Export runs only when a folder is set. The grid is first expanded if Expand
                    ' is on.
                    If exportConsulta.Carpeta <> "" Then
                        If exportConsulta.Expand Then
                            GenerarCubosDev.Pgrid.ExpandAll()
                        End If
                        If Not exportConsulta.SinExportar Then
                            ' Any existing file at the target path is deleted first, so the export
                            ' always writes a new file.
                            If My.Computer.FileSystem.FileExists(exportConsulta.Ruta) Then
                                My.Computer.FileSystem.DeleteFile(exportConsulta.Ruta)
                            End If
                            ' Only paths whose last three characters are "xls" go through
                            ' Export.ExportCube. A ".xlsx" path ends in "lsx" and is saved as a
                            ' pivot grid file. The path must be at least three characters long.
                            If exportConsulta.Ruta.Substring(exportConsulta.Ruta.Length - 3, 3) = "xls" Then
                                Try
                                    Export.ExportCube(GenerarCubosDev.Pgrid, exportConsulta.Ruta)

                                Catch ex As Exception
                                    ' A failed export shows the target path and the run continues.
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
                Catch ex As SqlClient.SqlException

                End Try
                ' The cursor, the sales button and the progress panel are restored only on the
                ' path that reaches here.
                Application.DoEvents()
                Cursor.Current = Cursors.Default
                BarBtnVentas.Enabled = True

                CloseProgressPanel(splscr)
            End If
        End If

    End Sub

End Class
