' Builds the sales-detail pivot grid held in the shared Pgrid. PopulateRecordsetVentas runs first,
' then the shared sqlcubo query is adjusted and sent to the web service. The reply must contain a
' "datos" table of rows and an "Estadisticas" table of timings. Empty or oversized results are
' rejected. Otherwise the code splits the VarCubo field lists into column, row and filter areas,
' adds measures, styles the data fields and binds the rows.
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports PELRAVEL_Base
Imports SIMMIX.Declaraciones
Imports SIMMIX.Funciones


Partial Public Module GenerarCubosDev

#Region "Ventas 5.0"
    ''' <summary>
    ''' Returns True only when the grid is built and bound. A non-empty ExportCarpeta suppresses the
    ''' informational message boxes.
    ''' </summary>
    Function GenerarCuboDetOtrosDev(Optional ByVal senderName As String = "",
                                 Optional ByVal ExportCarpeta As String = "",
                                 Optional ByVal ExportConsulta As String = "",
                                 Optional ByVal ExportRutaTipo As String = "",
                                 Optional ByVal Expand As Boolean = False,
                                 Optional ByVal SinExportar As Boolean = False) As Boolean

        Try

            If PopulateRecordsetVentas(senderName) = False Then
                Return False
            End If

            ' Only "InfResumido" adds the code columns cod_venta and cod_territ to the rows. Every
            ' other caller gets name columns only.
            If senderName = "InfResumido" Then
                VarCubo.VarCuboV = "zona_venta,cod_venta,nombre_venta,cod_territ,nombre_territ,nmuni_venta"
            Else
                VarCubo.VarCuboV = "zona_venta,nombre_venta,nombre_territ,nmuni_venta"
            End If

            ' These comma-separated field lists are split below into column (H), row (V) and
            ' filter (F) areas.
            VarCubo.VarCuboH = "propio"
            VarCubo.VarCuboM = "mmes"
            VarCubo.VarCuboF = "region_venta,region_territ,zona_territ,prov_venta,cp_venta,fecha_venta,canales,producto,fuel"

            Dim ds As New DataSet

            UserInfo.StartQuery = Now
            Try
                UserInfo.StartQuery = Now
                ' Narrows the HAVING clause so that only groups with a positive sum(mmes) remain.
                ' If sqlcubo lacks this exact text, it is sent unchanged.
                sqlcubo = sqlcubo.Replace("Having sum(mmes)<>0 or sum(mmesa)<>0", "Having sum(mmes) > 0")
                ds = WebDs.MyReaderEstatistics(sqlcubo, True, "<WEB_SERVICE_KEY>", "datos", UserInfo.DataBase)
                ' Statistics are read by column position from the first row. A missing table or
                ' row throws here and ends in the catch below, which returns False.
                estadisticas.ExecutionTime = CDbl(ds.Tables.Item("Estadisticas").Rows(0)(0))
                estadisticas.ConnectionTime = CDbl(ds.Tables.Item("Estadisticas").Rows(0)(1))
                estadisticas.NetworkServerTime = CDbl(ds.Tables.Item("Estadisticas").Rows(0)(2))
                estadisticas.BytesReceived = CDbl(ds.Tables.Item("Estadisticas").Rows(0)(3))
                UserInfo.EndQuery = Now
                UserInfo.NumReg = ds.Tables("datos").Rows.Count
                Application.DoEvents()
                ' A result is accepted only when it has from 1 to MaxReg rows. For example, with
                ' MaxReg 100000, 100000 rows pass and 100001 are rejected.
                If UserInfo.NumReg = 0 Then
                    If ExportCarpeta = "" Then MsgBox("La consulta realizada tiene 0 registros.", MsgBoxStyle.Information, "Simmix")
                    Return False
                ElseIf UserInfo.NumReg > UserInfo.MaxReg Then
                    If ExportCarpeta = "" Then MsgBox(String.Format("La consulta realizada tiene {0} registros y el número máximo son {1}.", UserInfo.NumReg, UserInfo.MaxReg), MsgBoxStyle.Information, "Simmix")
                    Return False
                End If
            Catch ex As Exception
                ' Unlike the row-limit messages, this one also appears during export runs.
                MsgBox(ex.Message)
                Return False
            End Try

            Application.DoEvents()

            ' Each call creates a new grid. Fields are added before the loop below so the loop can
            ' style them.
            Pgrid = New PivotGridControl()
            AddDimensionesCuboVentas(Split(VarCubo.VarCuboH, ","), PivotArea.ColumnArea, "InfDetOtros")
            AddDimensionesCuboVentas(Split(VarCubo.VarCuboV, ","), PivotArea.RowArea, "InfDetOtros")
            AddDimensionesCuboVentas(Split(VarCubo.VarCuboF, ","), PivotArea.FilterArea, "InfDetOtros")
            AddMedidasCuboDetallado()
            ' Double-clicks on cells are handled by frmInformesDev.
            AddHandler Pgrid.CellDoubleClick, AddressOf frmInformesDev.Pgrid_CellDoubleClick

            With Pgrid
                .OptionsBehavior.ApplyBestFitOnFieldDragging = True

                .OptionsBehavior.UseAsyncMode = False
                .OptionsData.AutoExpandGroups = DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True

                .HeaderImages = frmInformesDev.ImageMedidaCubo

                'Establece los campos que no son medidas a la opcion seleccionada.
                For Each oField As PivotGridField In Pgrid.Fields
                    ' Data-area fields are locked to the data area. All other fields can move
                    ' among row, column and filter, but never into data.
                    If oField.Area = PivotArea.DataArea Then
                        oField.AllowedAreas = PivotGridAllowedAreas.DataArea
                        oField.ImageIndex = 0
                        ' The forecast colour wins over the theme. The two dark themes get sky
                        ' blue, and every other case gets dark blue, all with bold totals.
                        If isPrevisiones = True Then
                            oField.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            oField.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            oField.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            oField.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            oField.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        ElseIf UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus" Then
                            oField.Appearance.Cell.ForeColor = Color.DeepSkyBlue
                            oField.Appearance.CellGrandTotal.ForeColor = Color.DeepSkyBlue
                            oField.Appearance.CellTotal.ForeColor = Color.DeepSkyBlue
                            oField.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            oField.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        Else
                            oField.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                            oField.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            oField.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            oField.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            oField.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        End If

                    Else
                        oField.AllowedAreas = PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next


                .OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always

                ' The rows are bound only after every field is configured, so BestFit can size the
                ' columns to the loaded data.
                .DataSource = ds.Tables("datos")

                .BestFit()

            End With

            Return True

        Catch ex As Exception
            ' Any failure outside the query block is reported with its message and returns False.
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error Generando Informe: {0}{1}", vbNewLine, ex.Message), "Simmix", MessageBoxButtons.OK)
            Return False
        End Try

    End Function

#End Region

End Module
