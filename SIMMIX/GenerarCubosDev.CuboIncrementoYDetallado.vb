' Builds two DevExpress pivot-grid reports, an increment cube and a detailed sales cube, on the
' shared Pgrid control. Each function first calls a populate routine and then rewrites and runs
' the shared sqlcubo text through WebDs.MyReaderEstatistics. It records the four timing statistics
' and rejects results with zero rows or more than UserInfo.MaxReg rows. It then adds row, column
' and filter dimensions plus measures, styles the data fields, and binds the "datos" table last.
' The two functions share state through VarCubo, sqlcubo, UserInfo, estadisticas and Pgrid, so
' each one overwrites what the other left there.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraPivotGrid.Customization
Imports NorraNix.Statics
Imports NorraNix.PopulateStored
Imports NorraNix.Declaraciones
Imports PELRAVEL_Base
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts
Imports TabStrip
Imports DevExpress.Utils
#Disable Warning BC42353 ' Function 'GenerarListas' is declared 'Friend', but may be accessed in an application extension through type 'Field_List'. --> Cambiado a "Public" (VS 22)
#Disable Warning BC42353 ' Function 'GenerarCubos' is declared 'Friend', but may be accessed in an application extension through type 'Field_List'. --> Cambiado a "Public" (VS 22)
Partial Public Module GenerarCubosDev
    ''' <summary>
    ''' Returns True only once the grid is configured and bound. It returns False if population
    ''' fails, the query yields zero rows or more than MaxReg rows, or any exception occurs. A
    ''' non-empty ExportCarpeta suppresses the row-count message boxes.
    ''' </summary>
    Public Function GenerarCuboIncrementoDev(Optional ByVal senderName As String = "", Optional ByVal MarcaEfectividad As String = "", Optional ByVal ExportCarpeta As String = "", Optional ByVal ExportConsulta As String = "", Optional ByVal ExportRutaTipo As String = "", Optional ByVal Expand As Boolean = False, Optional ByVal SinExportar As Boolean = False) As Boolean
        Try
            ' When is_canales() is false but Var_Canales has a value, 'Canales' is added to the
            ' quoted filter list, with a comma only if the list is non-empty. For example, ""
            ' becomes "'Canales'" and "'Zona'" becomes "'Zona','Canales'".
            If Not is_canales() AndAlso VarCanales.Var_Canales <> "" Then
                If VarCubo.VarCuboF = "" Then
                    VarCubo.VarCuboF += "'Canales'"
                Else
                    VarCubo.VarCuboF += ",'Canales'"
                End If
            End If

            ' Same rule for 'Dsg SubCanales', applied after the Canales step, so both can be
            ' appended in turn: "" becomes "'Canales','Dsg SubCanales'".
            If Not is_DsgSubCanales() AndAlso VarCanales.Var_SubCanales <> "" Then
                If VarCubo.VarCuboF = "" Then
                    VarCubo.VarCuboF += "'Dsg SubCanales'"
                Else
                    VarCubo.VarCuboF += ",'Dsg SubCanales'"
                End If
            End If


            ' Runs after the filter list has been extended; on failure nothing is queried and
            ' False is returned.
            If Not PopulateRecordsetIncremento() Then
                Return False
            End If

            ' Copies the four lists while they still carry their single quotes, before the
            ' stripping below.
            Dim VarCuboInfo As New VariablesCubo
            VarCuboInfo.VarCuboV = VarCubo.VarCuboV
            VarCuboInfo.VarCuboF = VarCubo.VarCuboF
            VarCuboInfo.VarCuboH = VarCubo.VarCuboH
            VarCuboInfo.VarCuboM = VarCubo.VarCuboM

            ' Quotes are removed so that Split yields bare field names: "'Zona','Canales'" becomes
            ' "Zona,Canales", which splits into {"Zona","Canales"}.
            VarCubo.VarCuboV = Replace(VarCubo.VarCuboV, "'", "")
            VarCubo.VarCuboF = Replace(VarCubo.VarCuboF, "'", "")
            VarCubo.VarCuboH = Replace(VarCubo.VarCuboH, "'", "")
            VarCubo.VarCuboM = Replace(VarCubo.VarCuboM, "'", "")

            UserInfo.StartQuery = Now
            Dim ds As New DataSet

            Try
                UserInfo.StartQuery = Now
                Dim Pond As Double
                ' Pond is (remaining + elapsed) / elapsed days, with diasTranscurridos as the
                ' divisor. For example, 10 remaining and 20 elapsed give 30 / 20 = 1.5.
                Pond = (diasFaltan + diasTranscurridos) / diasTranscurridos
                ' Prepends a T-SQL declaration of @pond to the query. ToString follows the current
                ' culture, so a comma decimal is turned into a dot for SQL: "1,5" becomes "1.5".
                sqlcubo = String.Format("DECLARE  @pond   as float set @pond={0} {1}", Pond.ToString().Replace(",", "."), sqlcubo)

                ' When the user has segment 3 or 4 access and that segment is selected, the table
                ' is swapped for a view aliased with the table's own name, so column references
                ' elsewhere in the query still resolve. The two Replace calls cover the name right
                ' after "from" and after a comma.
                If (UserInfo.accessSegm3 And is_Segmento3()) Or (UserInfo.accessSegm4 And is_Segmento4()) Then
                    sqlcubo = sqlcubo.Replace("from SEG_ID_SEGMENTACIONES", "from Vista_Segmentacion_SegmAdicionales SEG_ID_SEGMENTACIONES")
                    sqlcubo = sqlcubo.Replace(",SEG_ID_SEGMENTACIONES", ",Vista_Segmentacion_SegmAdicionales SEG_ID_SEGMENTACIONES")
                End If

                ' The result set is expected to hold a "datos" table with the rows and an
                ' "Estadisticas" table whose first row carries the statistics.
                ds = WebDs.MyReaderEstatistics(sqlcubo, True, "CLAVE_SERVICIO", "datos", UserInfo.DataBase)
                ' Statistics are read by position: execution, connection, network/server time,
                ' then bytes received.
                estadisticas.ExecutionTime = CDbl(ds.Tables("Estadisticas").Rows(0).Item(0))
                estadisticas.ConnectionTime = CDbl(ds.Tables("Estadisticas").Rows(0).Item(1))
                estadisticas.NetworkServerTime = CDbl(ds.Tables("Estadisticas").Rows(0).Item(2))
                estadisticas.BytesReceived = CDbl(ds.Tables("Estadisticas").Rows(0).Item(3))

                UserInfo.EndQuery = Now
                UserInfo.NumReg = ds.Tables("datos").Rows.Count
                Application.DoEvents()
                ' An empty result returns False; the message box appears only when not exporting
                ' to a folder.
                If UserInfo.NumReg = 0 Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene 0 registros.", vbInformation, "Simmix")
                    End If
                    Return False
                Else

                    ' Oversized results are rejected before any grid work. For example, 120000
                    ' rows against a MaxReg of 100000 returns False.
                    If UserInfo.NumReg > UserInfo.MaxReg Then
                        If ExportCarpeta = "" Then
                            MsgBox(String.Format("La consulta realizada tiene {0} registros y el número máximo son {1}.", UserInfo.NumReg, UserInfo.MaxReg), vbInformation, "Simmix")
                        End If
                        Return False
                    End If

                End If

            Catch ex As Exception
                ' Unlike the count checks, query errors are shown even during export. Exit
                ' Function then returns the Boolean default, False.
                MsgBox(ex.Message)
                Exit Function
            End Try
            Application.DoEvents()

            ' Dimensions come from the stripped lists: VarCuboV goes to rows, VarCuboH to columns
            ' and VarCuboF to filters.
            AddDimensiones(Split(VarCubo.VarCuboV, ","), PivotArea.RowArea)
            AddDimensiones(Split(VarCubo.VarCuboH, ","), PivotArea.ColumnArea)
            AddDimensiones(Split(VarCubo.VarCuboF, ","), PivotArea.FilterArea)
            ' Measures are added after the dimensions, and they are the fields the loop below
            ' treats as data-area fields.
            AddMedidasCuboIncremento()

            ' Double-clicking a cell is routed to the form's handler.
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

                ' Fields in the data area are locked to that area, get header image 0 and are
                ' colored. Every other field may move among the row, column and filter areas but
                ' never into the data area.
                For Each itemd As PivotGridField In .Fields


                    If itemd.Area = PivotArea.DataArea Then

                        itemd.AllowedAreas = PivotGridAllowedAreas.DataArea
                        itemd.ImageIndex = 0

                        ' The forecast color takes priority over the theme-based colors.
                        If isPrevisiones Then
                            itemd.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            itemd.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            itemd.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            itemd.Appearance.CellTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                            itemd.Appearance.CellGrandTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                        Else
                            'Establecemos el color de las medidas según el tema

                            If UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus" Then
                                itemd.Appearance.Cell.ForeColor = Color.DeepSkyBlue
                                itemd.Appearance.CellGrandTotal.ForeColor = Color.DeepSkyBlue
                                itemd.Appearance.CellTotal.ForeColor = Color.DeepSkyBlue
                                itemd.Appearance.CellTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                                itemd.Appearance.CellGrandTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                            Else
                                itemd.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                                itemd.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                                itemd.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                                itemd.Appearance.CellTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                                itemd.Appearance.CellGrandTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                            End If
                        End If
                    Else
                        ' Keeps dimensions from being dragged into the data area.
                        itemd.AllowedAreas = PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next

                .OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = DevExpress.XtraPivotGrid.AllowHideFieldsType.Always
                .BestFit()


                ' Binding is done last, after all fields and options have been set.
                .DataSource = ds.Tables("datos")

            End With


        Catch ex As Exception

            XtraMessageBox.Show("Error Generando Informe: " & vbNewLine & ex.Message,
                         "Simmix", MessageBoxButtons.OK)

            Return False
        End Try

        ' Reached only when no check or exception ended the function earlier.
        Return True
    End Function

    Public Function GenerarCuboDetalladoDev(Optional ByVal senderName As String = "", Optional ByVal ExportCarpeta As String = "", Optional ByVal ExportConsulta As String = "", Optional ByVal ExportRutaTipo As String = "", Optional ByVal Expand As Boolean = False, Optional ByVal SinExportar As Boolean = False) As Boolean


        Try

            ' The "InfDetallado" key is passed to both the populate call and the dimension
            ' builder.
            If Not PopulateRecordsetVentas("InfDetallado") Then
                Return False
            End If
            ' Hard-coded lists replace whatever VarCubo held, so after this call the shared
            ' VarCubo describes the detailed layout.
            VarCubo.VarCuboV = "zona_territ,nombre_territ,nombre_venta,nmuni_venta"
            VarCubo.VarCuboH = "propio"
            VarCubo.VarCuboM = "mmes"
            VarCubo.VarCuboF = "region_venta,region_territ,zona_venta,prov_venta,cp_venta,fecha_venta,canales,producto,fuel"

            UserInfo.StartQuery = Now
            Dim ds As New DataSet

            Try
                UserInfo.StartQuery = Now

                ' Keeps only groups with a positive mmes sum. String.Replace is case- and
                ' spacing-sensitive, so the query stays unchanged unless it contains this exact
                ' text.
                sqlcubo = sqlcubo.Replace("Having sum(mmes)<>0 or sum(mmesa)<>0", "Having sum(mmes) > 0")

                ds = WebDs.MyReaderEstatistics(sqlcubo, True, "CLAVE_SERVICIO", "datos", UserInfo.DataBase)

                ' Same positional read of the four statistics as in the increment cube.
                estadisticas.ExecutionTime = CDbl(ds.Tables("Estadisticas").Rows(0).Item(0))
                estadisticas.ConnectionTime = CDbl(ds.Tables("Estadisticas").Rows(0).Item(1))
                estadisticas.NetworkServerTime = CDbl(ds.Tables("Estadisticas").Rows(0).Item(2))
                estadisticas.BytesReceived = CDbl(ds.Tables("Estadisticas").Rows(0).Item(3))
                UserInfo.EndQuery = Now

                UserInfo.NumReg = ds.Tables("datos").Rows.Count

                Application.DoEvents()
                ' Same empty-result and MaxReg rules as the increment cube, with messages
                ' suppressed when exporting.
                If UserInfo.NumReg = 0 Then
                    If ExportCarpeta = "" Then
                        MsgBox("La consulta realizada tiene 0 registros.", vbInformation, "Simmix")
                    End If
                    Return False
                Else

                    If UserInfo.NumReg > UserInfo.MaxReg Then
                        If ExportCarpeta = "" Then
                            MsgBox(String.Format("La consulta realizada tiene {0} registros y el número máximo son {1}.", UserInfo.NumReg, UserInfo.MaxReg), vbInformation, "Simmix")
                        End If
                        Return False
                    End If

                End If

            Catch ex As Exception
                ' Errors are shown even during export; Exit Function returns False.
                MsgBox(ex.Message)
                Exit Function
            End Try

            Application.DoEvents()
            ' A new control replaces the shared Pgrid reference, so the fields below are added to
            ' an empty grid rather than to one left over from a previous report.
            Pgrid = New PivotGridControl

            ' Columns are added before rows here, and each call passes "InfDetallado" so the sales
            ' dimension builder can tell this report apart.
            AddDimensionesCuboVentas(Split(VarCubo.VarCuboH, ","), PivotArea.ColumnArea, "InfDetallado")
            AddDimensionesCuboVentas(Split(VarCubo.VarCuboV, ","), PivotArea.RowArea, "InfDetallado")
            AddDimensionesCuboVentas(Split(VarCubo.VarCuboF, ","), PivotArea.FilterArea, "InfDetallado")
            ' Measures are added last, so they are the data-area fields the styling loop picks up.
            AddMedidasCuboDetallado()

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

                For Each itemd As PivotGridField In .Fields


                    ' Data and dimension fields follow the same area and color rules as the
                    ' increment cube.
                    If itemd.Area = PivotArea.DataArea Then

                        itemd.AllowedAreas = PivotGridAllowedAreas.DataArea
                        itemd.ImageIndex = 0

                        If isPrevisiones Then
                            itemd.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            itemd.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            itemd.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            itemd.Appearance.CellTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                            itemd.Appearance.CellGrandTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                        Else
                            'Establecemos el color de las medidas según el tema

                            If UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus" Then
                                itemd.Appearance.Cell.ForeColor = Color.DeepSkyBlue
                                itemd.Appearance.CellGrandTotal.ForeColor = Color.DeepSkyBlue
                                itemd.Appearance.CellTotal.ForeColor = Color.DeepSkyBlue
                                itemd.Appearance.CellTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                                itemd.Appearance.CellGrandTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                            Else
                                itemd.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                                itemd.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                                itemd.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                                itemd.Appearance.CellTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                                itemd.Appearance.CellGrandTotal.Font = New Drawing.Font("Arial", 8, FontStyle.Bold)
                            End If
                        End If
                    Else
                        itemd.AllowedAreas = PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next

                .OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = DevExpress.XtraPivotGrid.AllowHideFieldsType.Always
                .BestFit()


                ' The data is bound only after every field has been configured.
                .DataSource = ds.Tables("datos")

            End With


        Catch ex As Exception

            ' Any other failure shows the error text and returns False.
            XtraMessageBox.Show("Error Generando Informe: " & vbNewLine & ex.Message,
                                "Simmix", MessageBoxButtons.OK)

            Return False
        End Try

        Return True
    End Function


End Module
