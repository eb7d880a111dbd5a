' GenerarCuboDev builds a pivot report by editing the shared VarCubo lists (row, filter, column
' and measure field names), having Funciones.PopulateRecordset write SQL into Funciones.sqlcubo,
' rewriting that SQL for forecasts, population unions, territory splits and extra segmentations,
' and running it with WebDs.MyReaderEstatistics. The result's "Estadisticas" table fills the
' timing figures and its "datos" table is counted against UserInfo.MaxReg. For "Población" the SQL
' is handed to frmGridPoblacion and no pivot is built. Otherwise Pgrid receives fields from the
' comma lists, measures, options and colours, and is then bound to "datos". Every failure path
' returns False, and the interactive paths show a message first.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports System.Linq
Imports System.Drawing
Imports System.Reflection
Imports NorraNix.MatrixDataDetailsDataTable
Imports DevExpress.XtraPivotGrid
Imports NorraNix.MatrixDataTable
Imports NorraNix.MatrixDataDetailsTable
Imports System.Text.RegularExpressions
Imports DevExpress.XtraCharts.Native
Imports DevExpress.PivotGrid.Criteria
Imports DevExpress.Utils.Text
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraSplashScreen


Partial Public Module GenerarCubosDev


    Public Function GenerarCuboDev(Optional ByVal senderName As String = "", Optional ByVal MarcaEfectividad As String = "", Optional ByVal ExportCarpeta As String = "", Optional ByVal ExportConsulta As String = "", Optional ByVal ExportRutaTipo As String = "", Optional ByVal Expand As Boolean = False, Optional ByVal SinExportar As Boolean = False, Optional ByVal Ventas As Boolean = False) As Boolean

        Try
            ' In forecast mode every non-population report gets the 'Real/Prev.' field added to
            ' the column list, and the comma is only used when the list already has entries.
            If Funciones.isPrevisiones And senderName <> "Población" Then
                If VarCubo.VarCuboH = "" Then
                    VarCubo.VarCuboH = "'Real/Prev.'"
                Else
                    VarCubo.VarCuboH &= ",'Real/Prev.'"
                End If
            End If
            If senderName = "Población" Then
                ' The Contains check keeps 'Pob' from being added twice, e.g. "'Ventas'" becomes
                ' "'Ventas','Pob'" and stays that way on later calls.
                If Not VarCubo.VarCuboM.Contains("'Pob'") Then
                    VarCubo.VarCuboM &= ",'Pob'"
                End If
            End If
            Funciones.sqlcubo = ""
            ' The three red-modificada senders skip PopulateRecordset because their SQL and field
            ' lists come from InformeRedModifValviviaManager further down, so sqlcubo stays empty
            ' until then.
            If senderName <> "InfTotalRedModificada" And senderName <> "InfTotalRedModificadaMenosRenting" And senderName <> "InfTotalRedModificadaMenosNoRenting" Then
                If Not Funciones.PopulateRecordset(senderName, MarcaEfectividad, Ventas, False) Then
                    Return False
                End If
            End If

            ' Keeps the quoted lists before the quotes are stripped, because AddMedidasEfectividad
            ' later receives the original quoted measure list; e.g. "'Pob','Ventas'" stays here
            ' while VarCuboM becomes "Pob,Ventas".
            Dim tempVarCubo As New NorraNix.VariablesCubo With {.VarCuboV = VarCubo.VarCuboV, .VarCuboF = VarCubo.VarCuboF, .VarCuboH = VarCubo.VarCuboH, .VarCuboM = VarCubo.VarCuboM}
            VarCubo.VarCuboV = Replace(VarCubo.VarCuboV, "'", "")
            VarCubo.VarCuboF = Replace(VarCubo.VarCuboF, "'", "")
            VarCubo.VarCuboH = Replace(VarCubo.VarCuboH, "'", "")
            VarCubo.VarCuboM = Replace(VarCubo.VarCuboM, "'", "")

            UserInfo.StartQuery = Now

            Dim Myds As New DataSet()
            Try
                UserInfo.StartQuery = Now

                ' A plain case-sensitive text replace that points every "matrix" occurrence in the
                ' SQL at "previx".
                If Funciones.isPrevisiones And senderName <> "Población" Then
                    Funciones.sqlcubo = Funciones.sqlcubo.Replace("matrix", "previx")
                End If
                ' Reset on every call so it is only True when this run adds the population union
                ' at geographic level 1.
                Funciones.cuboPobConGeotipoNivel1 = False
                ' Appends a population aggregation over the temp table #tempT, so UNION ALL
                ' requires the population select to return the same number and order of columns as
                ' the main query. Substring drops the last character of SelectGPob and GroupGPob,
                ' so an empty SelectGPob makes Substring throw, which the catch below reports.
                If Funciones.is_CuboPoblacion And senderName <> "Población" Then
                    Funciones.sqlcubo &= " UNION ALL "
                    Funciones.sqlcubo &= Funciones.SelectGPob.Substring(0, Funciones.SelectGPob.Length - 1) & " from #tempT where idprov<=52 "
                    If Funciones.GroupGPob.Length > 0 Then
                        Funciones.sqlcubo &= " group by " & Funciones.GroupGPob.Substring(0, Funciones.GroupGPob.Length - 1)
                    End If
                    If Funciones.is_GeoNivel1 Then
                        Funciones.cuboPobConGeotipoNivel1 = True
                    End If
                ElseIf senderName = "Población" Then
                    ' Builds the joined form "main ) a,( population select ) b WHERE ... Group by
                    ' ...". The WHERE list loses its last four characters, and GroupGPob2 always
                    ' loses its last one, so it must not be empty.
                    If Funciones.WhereGPob2.Length > 0 Then
                        Funciones.WhereGPob2 = " WHERE " & Funciones.WhereGPob2.Substring(0, Funciones.WhereGPob2.Length - 4)
                    End If
                    Funciones.GroupGPob2 = Funciones.GroupGPob2.Substring(0, Funciones.GroupGPob2.Length - 1)
                    Funciones.sqlcubo &= ") a,("
                    Funciones.sqlcubo &= Funciones.SelectGPob.Substring(0, Funciones.SelectGPob.Length - 1) & " from #tempT where idprov<=52 "
                    If Funciones.GroupGPob.Length > 0 Then
                        Funciones.sqlcubo &= " group by " & Funciones.GroupGPob.Substring(0, Funciones.GroupGPob.Length - 1)
                    End If

                    Funciones.sqlcubo &= String.Format(") b {0} Group by {1}", Funciones.WhereGPob2, Funciones.GroupGPob2)

                End If

                If senderName <> "Población" Then
                    ' A case-insensitive search for SPLIT decides the "str%TERRstr" placeholder:
                    ' it becomes "*split" when SPLIT is found and is removed otherwise.
                    If Funciones.sqlcubo.ToUpper.Contains("SPLIT") Then
                        Funciones.sqlcubo = Funciones.sqlcubo.Replace("str%TERRstr", "*split")
                    Else
                        Funciones.sqlcubo = Funciones.sqlcubo.Replace("str%TERRstr", "")
                    End If
                    ' The Then branch is empty. The view substitution only happens when the user
                    ' has access to an additional segmentation and that segmentation is in use.
                    ' Keeping the alias SEG_ID_SEGMENTACIONES lets the existing column references
                    ' still resolve.
                    If Not (UserInfo.accessSegm3 And Funciones.is_Segmento3()) And Not (UserInfo.accessSegm4 And Funciones.is_Segmento4()) Then
                    Else
                        Funciones.sqlcubo = Funciones.sqlcubo.Replace("from SEG_ID_SEGMENTACIONES", "from Vista_Segmentacion_SegmAdicionales SEG_ID_SEGMENTACIONES")
                        Funciones.sqlcubo = Funciones.sqlcubo.Replace(",SEG_ID_SEGMENTACIONES", ",Vista_Segmentacion_SegmAdicionales SEG_ID_SEGMENTACIONES")
                    End If
                    ' For these senders the manager's output replaces all four field lists and the
                    ' whole SQL, so no earlier rewrite carries over.
                    If senderName = "InfTotalRedModificada" Or senderName = "InfTotalRedModificadaMenosRenting" Or senderName = "InfTotalRedModificadaMenosNoRenting" Then
                        Dim manager As New InformeRedModifValviviaManager()
                        Dim model As New InformeRedModifValviviaModel(senderName, VarConsultas.FechaDesde, VarConsultas.FechaHasta)
                        VarCubo.VarCuboV = manager.get_VarCubo_RedModificada_Valvivia(New PELRAVEL_Base.StringModel("V"))
                        VarCubo.VarCuboF = manager.get_VarCubo_RedModificada_Valvivia(New PELRAVEL_Base.StringModel("F"))
                        VarCubo.VarCuboH = manager.get_VarCubo_RedModificada_Valvivia(New PELRAVEL_Base.StringModel("H"))
                        VarCubo.VarCuboM = manager.get_VarCubo_RedModificada_Valvivia(New PELRAVEL_Base.StringModel("M"))
                        Funciones.sqlcubo = manager.getRedModificada_Valvivia(model)

                    End If
                    ' The returned DataSet is expected to hold a "datos" table with the rows and
                    ' an "Estadisticas" table whose first row gives execution, connection, network
                    ' and byte figures in columns 0 to 3. If either table is missing, the catch
                    ' below handles it.
                    Myds = PELRAVEL_Base.WebDs.MyReaderEstatistics(Funciones.sqlcubo, True, "SERVICE_KEY_PLACEHOLDER", "datos", UserInfo.DataBase)
                    estadisticas.ExecutionTime = CDbl(Myds.Tables("Estadisticas").Rows(0)(0))
                    estadisticas.ConnectionTime = CDbl(Myds.Tables("Estadisticas").Rows(0)(1))
                    estadisticas.NetworkServerTime = CDbl(Myds.Tables("Estadisticas").Rows(0)(2))
                    estadisticas.BytesReceived = CDbl(Myds.Tables("Estadisticas").Rows(0)(3))

                    UserInfo.NumReg = Myds.Tables("datos").Rows.Count
                    UserInfo.EndQuery = Now

                    ' Lets pending UI messages run, such as splash screen repainting, before the
                    ' row checks.
                    Application.DoEvents()

                    ' Zero rows or more than MaxReg rows abort the report. The message is shown
                    ' only when ExportCarpeta is empty, meaning no export folder was given. For
                    ' example, with MaxReg 100000 and 150000 rows, the user is told both numbers
                    ' and the function returns False.
                    If UserInfo.NumReg = 0 Then
                        If ExportCarpeta = "" Then
                            SplashScreenManager.CloseForm(False)
                            MsgBox("La consulta realizada tiene 0 registros.", MsgBoxStyle.Information, "Simmix")
                        End If
                        Return False
                    Else
                        If UserInfo.NumReg > UserInfo.MaxReg Then
                            SplashScreenManager.CloseForm(False)
                            If ExportCarpeta = "" Then
                                MsgBox(String.Format("La consulta realizada tiene {0} registros y el número máximo son {1}.", UserInfo.NumReg, UserInfo.MaxReg), MsgBoxStyle.Information, "Simmix")
                            End If
                            Return False
                        End If
                    End If
                Else
                    Try 'necesita try porque sino se tira error cuando se muestran los filtros

                        ' In the population path the pivot is not built here; frmGridPoblacion
                        ' receives the finished SQL and the function returns True.
                        frmGridPoblacion.sqlPob = Funciones.sqlcubo
                        SplashScreenManager.CloseForm(False)
                    Catch ex As Exception
                        SplashScreenManager.CloseForm(False)
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error Generando Informe: {0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK)
                        Return False
                    End Try
                    Return True
                End If

            Catch ex As Exception
                ' Errors while preparing or running the query are reported here, and False is
                ' returned before Pgrid is touched.
                MsgBox(ex.Message)
                Return False
            End Try
            Application.DoEvents()


            ' When the sender is the current report sender, Pgrid is replaced by a new control and
            ' measures come from AddMedidasEfectividad with the quoted list and MarcaEfectividad.
            ' Otherwise the existing Pgrid is reused, so it must already exist, and measures come
            ' from AddMedidas with the stripped list.
            If senderName = VarConsultas.SenderName Then
                Pgrid = New PivotGridControl
                With Pgrid
                    .BeginUpdate()
                    .Fields.Clear()
                    ' Each list is split on commas into one field per name, e.g. "Prov,Mes" adds
                    ' two row fields. BeginUpdate/EndUpdate group these additions into a single
                    ' layout refresh.
                    If VarCubo.VarCuboV IsNot Nothing Then
                        Dim tempColumns = Split(VarCubo.VarCuboV.Replace("'", ""), ",")
                        AddDimensiones(Split(VarCubo.VarCuboV.Replace("'", ""), ","), PivotArea.RowArea)
                    End If
                    If VarCubo.VarCuboH IsNot Nothing Then
                        Dim tempRows = Split(VarCubo.VarCuboH.Replace("'", ""), ",")
                        AddDimensiones(Split(VarCubo.VarCuboH.Replace("'", ""), ","), PivotArea.ColumnArea)
                    End If
                    If VarCubo.VarCuboF IsNot Nothing Then
                        Dim tempRows = Split(VarCubo.VarCuboF.Replace("'", ""), ",")
                        AddDimensiones(Split(VarCubo.VarCuboF.Replace("'", ""), ","), PivotArea.FilterArea)
                    End If

                    AddMedidasEfectividad(tempVarCubo.VarCuboM, MarcaEfectividad)

                    .EndUpdate()
                End With
            Else
                ' tempAñoMes is reset only when the existing grid is reused.
                Funciones.tempAñoMes = 0
                With Pgrid
                    .BeginUpdate()
                    .Fields.Clear()
                    If VarCubo.VarCuboV IsNot Nothing Then
                        Dim tempColumns = Split(VarCubo.VarCuboV.Replace("'", ""), ",")
                        AddDimensiones(Split(VarCubo.VarCuboV.Replace("'", ""), ","), PivotArea.RowArea)
                    End If
                    If VarCubo.VarCuboH IsNot Nothing Then
                        Dim tempRows = Split(VarCubo.VarCuboH.Replace("'", ""), ",")
                        AddDimensiones(Split(VarCubo.VarCuboH.Replace("'", ""), ","), PivotArea.ColumnArea)
                    End If
                    If VarCubo.VarCuboF IsNot Nothing Then
                        Dim tempRows = Split(VarCubo.VarCuboF.Replace("'", ""), ",")
                        AddDimensiones(Split(VarCubo.VarCuboF.Replace("'", ""), ","), PivotArea.FilterArea)
                    End If

                    If VarCubo.VarCuboM IsNot Nothing Then
                        Dim ArrayMedidasStrings = Split(VarCubo.VarCuboM.Replace("'", ""), ",")
                        ' Measures for the reused grid are added from the quote-free list.
                        AddMedidas(Split(VarCubo.VarCuboM.Replace("'", ""), ","), PivotArea.FilterArea)
                    End If
                    .EndUpdate()
                End With
            End If
            ' The handlers are removed before being added so a reused Pgrid does not raise each
            ' event twice. VB allows removing a handler that was never attached, so a new grid is
            ' not affected.
            RemoveHandler Pgrid.CellDoubleClick, New PivotCellEventHandler(AddressOf frmInformesDev.Pgrid_CellDoubleClick)
            RemoveHandler Pgrid.FieldVisibleChanged, New PivotFieldEventHandler(AddressOf frmInformesDev.Pgrid_FieldVisibleChanged)
            AddHandler Pgrid.CellDoubleClick, New PivotCellEventHandler(AddressOf frmInformesDev.Pgrid_CellDoubleClick)
            AddHandler Pgrid.FieldVisibleChanged, New PivotFieldEventHandler(AddressOf frmInformesDev.Pgrid_FieldVisibleChanged)
            With Pgrid
                .OptionsFilterPopup.ShowOnlyAvailableItems = True
                .OptionsBehavior.UseAsyncMode = False 'necesario para que el informe se muestre completo 
                .OptionsData.AutoExpandGroups = DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True
                .OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Far
                .OptionsCustomization.AllowCustomizationForm = True
                .OptionsCustomization.AllowPrefilter = True
                .OptionsData.FilterByVisibleFieldsOnly = True

                ' Data fields are restricted to the data area, while dimensions can move among the
                ' row, column and filter areas. Data cell colours come from forecast mode first,
                ' then from the two named dark themes, and otherwise from the default RGB value.
                ' Totals are bold Arial 8 in every case.
                For Each field As PivotGridField In Pgrid.Fields
                    If field.Area = PivotArea.DataArea Then
                        field.AllowedAreas = PivotGridAllowedAreas.DataArea
                        If Funciones.isPrevisiones Then
                            field.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            field.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            field.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            field.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            field.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        ElseIf UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus" Then
                            field.Appearance.Cell.ForeColor = Color.DeepSkyBlue
                            field.Appearance.CellGrandTotal.ForeColor = Color.DeepSkyBlue
                            field.Appearance.CellTotal.ForeColor = Color.DeepSkyBlue
                            field.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            field.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        Else
                            field.Appearance.Cell.ForeColor = Color.FromArgb(14, 66, 121)
                            field.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            field.Appearance.CellTotal.ForeColor = Color.FromArgb(14, 66, 121)
                            field.Appearance.CellTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                            field.Appearance.CellGrandTotal.Font = New Font("Arial", 8, FontStyle.Bold)
                        End If
                    Else
                        field.AllowedAreas = PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.RowArea Or PivotGridAllowedAreas.FilterArea
                    End If
                Next

                .OptionsCustomization.CustomizationFormStyle = DevExpress.XtraPivotGrid.Customization.CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always
                ' This later assignment overrides the True set above, so the customization form
                ' ends up disabled.
                .OptionsCustomization.AllowCustomizationForm = False
                .OptionsBehavior.SortBySummaryDefaultOrder = DevExpress.XtraPivotGrid.PivotSortBySummaryOrder.Ascending
                ' When the population union is mixed into the result, column totals are hidden.
                ' Placement is also narrowed: row fields stay in rows, column and filter fields
                ' can only swap between those two areas, and measures stay in the data area. This
                ' replaces the permissions set in the earlier loop.
                If Funciones.is_CuboPoblacion And senderName <> "Población" Then
                    .OptionsView.ShowColumnGrandTotalHeader = False
                    .OptionsView.ShowColumnGrandTotals = False
                    .OptionsView.ShowColumnTotals = False
                    For Each field As PivotGridField In Pgrid.Fields
                        Select Case field.Area
                            Case PivotArea.ColumnArea
                                field.AllowedAreas = PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                            Case PivotArea.RowArea
                                field.AllowedAreas = PivotGridAllowedAreas.RowArea
                            Case PivotArea.FilterArea
                                field.AllowedAreas = PivotGridAllowedAreas.ColumnArea Or PivotGridAllowedAreas.FilterArea
                            Case PivotArea.DataArea
                                field.AllowedAreas = PivotGridAllowedAreas.DataArea
                        End Select

                    Next
                End If
                .OptionsMenu.EnableFormatRulesMenu = True
                ' Binding happens after all fields and options are in place so the grid computes
                ' its layout once. BestFit then sizes the columns to the loaded content.
                .DataSource = Myds.Tables("datos")

                .BestFit()
            End With
        Catch ex As Exception

            ' Any failure while building or binding the grid closes the splash screen, shows the
            ' error text and returns False.
            SplashScreenManager.CloseForm(False)

            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error Generando Informe: {0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK)

            Return False
        End Try
        ' True is returned only after the grid has been bound to the query result.
        Return True
    End Function
End Module
