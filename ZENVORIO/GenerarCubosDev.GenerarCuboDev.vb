' Builds a pivot-grid report cube from the row, column, filter and measure lists held in the
' shared VarCubo object. The steps run in order: adjust the lists, have PopulateRecordset build
' the shared SQL text sqlcubo, extend that SQL for forecast or population cases, run it through
' WebDs, and bind the returned "datos" table to the module-level Pgrid with fields placed by area.
' A population request takes a shorter path: it hands the assembled SQL to frmGridPoblacion and
' returns without querying. Errors, empty results and oversize results close the splash screen and
' return False.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraSplashScreen
Imports ZENVORIO.Declaraciones
Imports ZENVORIO.Funciones
Imports ZENVORIO.Calculos
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraPivotGrid.Customization
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Data.SqlClient
Imports PELRAVEL_Base
Imports DevExpress.XtraGrid.Columns
Imports System.Deployment.Application
Imports DevExpress.XtraEditors
Imports NorraNix
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPrinting
Imports System.Security.Cryptography
Imports System.Drawing.Printing


Public Partial Module GenerarCubosDev

    ' Cubo de informes de Debate
    Public Function GenerarCuboDev(Optional ByVal senderName As String = "", Optional ByVal MarcaEfectividad As String = "", Optional ByVal ExportCarpeta As String = "",
 Optional ByVal ExportConsulta As String = "", Optional ByVal ExportRutaTipo As String = "",
 Optional ByVal Expand As Boolean = False, Optional ByVal SinExportar As Boolean = False, Optional ByVal Ventas As Boolean = False) As Boolean
        Try

            ' In forecast mode, a 'Real/Prev.' column dimension is appended in the same quoted
            ' style as the other entries. When the horizontal list is empty, it is set directly so
            ' the list does not start with a comma.
            If isPrevisiones And senderName <> "Población" Then
                If VarCubo.VarCuboH = "" Then VarCubo.VarCuboH = "'Real/Prev.'" Else VarCubo.VarCuboH += ",'Real/Prev.'"
            End If

            ' The Contains check stops 'Pob' from being appended a second time when the measure
            ' list already holds it.
            If senderName = "Población" Then
                If Not VarCubo.VarCuboM.Contains("'Pob'") Then VarCubo.VarCuboM += ",'Pob'"
            End If

            ' PopulateRecordset reads the lists while they are still quoted and prepares sqlcubo
            ' and the GPob fragments patched below. If it fails, nothing else runs.
            If PopulateRecordset(senderName, MarcaEfectividad, Ventas, False) = False Then Return False

            ' This snapshot keeps the quoted lists. Only its VarCuboM is read later, by
            ' AddMedidasEfectividad in the branch that creates a new grid.
            Dim VariablesTemporales As New VariablesCubo

            VariablesTemporales.VarCuboV = VarCubo.VarCuboV
            VariablesTemporales.VarCuboF = VarCubo.VarCuboF
            VariablesTemporales.VarCuboH = VarCubo.VarCuboH
            VariablesTemporales.VarCuboM = VarCubo.VarCuboM

            ' Stripping quotes leaves plain comma-separated names, e.g. "'Prov','Real/Prev.'"
            ' becomes "Prov,Real/Prev.". The change is written back to the shared VarCubo, so it
            ' lasts beyond this call.
            VarCubo.VarCuboV = Replace(VarCubo.VarCuboV, "'", "")
            VarCubo.VarCuboF = Replace(VarCubo.VarCuboF, "'", "")
            VarCubo.VarCuboH = Replace(VarCubo.VarCuboH, "'", "")
            VarCubo.VarCuboM = Replace(VarCubo.VarCuboM, "'", "")

            UserInfo.StartQuery = Now

            Dim Ds As New DataSet


            Try
                UserInfo.StartQuery = Now
                ' Every occurrence of "matrix" in the SQL text is replaced, not only table names,
                ' so the whole query is pointed at the forecast source.
                If isPrevisiones And senderName <> "Población" Then
                    sqlcubo = sqlcubo.Replace("matrix", "previx")
                End If

                ' This flag is cleared on each call, so it is True only when this run appends
                ' population rows and is_GeoNivel1 holds.
                cuboPobConGeotipoNivel1 = False
                ' A population-enabled cube appends a second SELECT over #tempT with UNION ALL.
                ' SelectGPob and GroupGPob end with a trailing comma that Substring drops, so
                ' "a,b," becomes "a,b". An empty SelectGPob would make Substring throw, which
                ' lands in the inner Catch.
                If is_CuboPoblacion() And senderName <> "Población" Then
                    sqlcubo += " UNION ALL "
                    sqlcubo = sqlcubo & SelectGPob.Substring(0, SelectGPob.Length - 1) & " from #tempT where idprov<=52 "
                    If GroupGPob.Length > 0 Then
                        sqlcubo = sqlcubo & " group by " & GroupGPob.Substring(0, GroupGPob.Length - 1)
                    End If
                    If is_GeoNivel1() Then
                        cuboPobConGeotipoNivel1 = True
                    End If
                ElseIf senderName = "Población" Then

                    ' Dropping the last four characters removes the trailing joiner left by the
                    ' builder, e.g. "x=1 AND " becomes "x=1 ".
                    If WhereGPob2.Length > 0 Then
                        WhereGPob2 = " WHERE " & WhereGPob2.Substring(0, WhereGPob2.Length - 4)
                    End If
                    ' GroupGPob2 is trimmed without a length check, so it must not be empty here.
                    GroupGPob2 = GroupGPob2.Substring(0, GroupGPob2.Length - 1)

                    ' The existing SQL is closed as derived table a, and a second derived table b
                    ' is opened over #tempT. The two are comma-joined, then filtered by WhereGPob2
                    ' and grouped by GroupGPob2. This relies on sqlcubo already holding an open
                    ' parenthesis.
                    sqlcubo += ") a,("
                    sqlcubo = sqlcubo & SelectGPob.Substring(0, SelectGPob.Length - 1) & " from #tempT where idprov<=52 "
                    If GroupGPob.Length > 0 Then
                        sqlcubo = sqlcubo & " group by " & GroupGPob.Substring(0, GroupGPob.Length - 1)
                    End If

                    sqlcubo = sqlcubo & ") b " & WhereGPob2 & " Group by " & GroupGPob2

                End If

                ' The search for SPLIT ignores case because the text is upper-cased first. The
                ' placeholder token becomes "*split" when SPLIT appears anywhere in the query;
                ' otherwise it is removed.
                If senderName <> "Población" Then
                    If sqlcubo.ToUpper().Contains("SPLIT") Then
                        sqlcubo = sqlcubo.Replace("str%TERRstr", "*split")
                    Else
                        sqlcubo = sqlcubo.Replace("str%TERRstr", "")
                    End If

                    ' The returned DataSet must hold a "datos" table and an "Estadisticas" table.
                    ' The first row of "Estadisticas" gives the four statistics read below, in
                    ' this fixed column order.
                    Ds = WebDs.MyReaderEstatistics(sqlcubo, True, "YOUR_SERVICE_KEY", "datos", UserInfo.DataBase)

                    estadisticas.ExecutionTime = CType(Ds.Tables("Estadisticas").Rows(0)(0), Double)
                    estadisticas.ConnectionTime = CType(Ds.Tables("Estadisticas").Rows(0)(1), Double)
                    estadisticas.NetworkServerTime = CType(Ds.Tables("Estadisticas").Rows(0)(2), Double)
                    estadisticas.BytesReceived = CType(Ds.Tables("Estadisticas").Rows(0)(3), Double)

                    UserInfo.EndQuery = Now()
                    UserInfo.NumReg = Ds.Tables("datos").Rows.Count
                    Application.DoEvents()

                    ' Both limits return False before Pgrid is touched, so a grid bound earlier
                    ' keeps its data. A non-empty ExportCarpeta suppresses the message boxes. In
                    ' the zero-row case it also leaves the splash screen open, while the
                    ' over-limit case always closes it.
                    If UserInfo.NumReg = 0 Then
                        If ExportCarpeta = "" Then
                            SplashScreenManager.CloseForm(False)
                            MsgBox("La consulta realizada tiene 0 registros.", vbInformation, "Simmix")
                        End If
                        Return False
                    ElseIf UserInfo.NumReg > UserInfo.MaxReg Then
                        SplashScreenManager.CloseForm(False)
                        If ExportCarpeta = "" Then
                            MsgBox("La consulta realizada tiene " & UserInfo.NumReg & " registros y el número máximo son " & UserInfo.MaxReg & ".", vbInformation, "Simmix")
                        End If
                        Return False
                    End If

                Else
                    ' The population path never runs the query here. It stores the SQL on
                    ' frmGridPoblacion and returns True through Exit Function.
                    Try
                        frmGridPoblacion.sqlPob = Funciones.sqlcubo
                        GenerarCuboDev = True
                        SplashScreenManager.CloseForm(False)
                    Catch ex As Exception
                        SplashScreenManager.CloseForm(False)
                        XtraMessageBox.Show("Error Generando Informe: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
                        GenerarCuboDev = False
                    End Try
                    Exit Function
                End If
            Catch ex As Exception
                SplashScreenManager.CloseForm(False)
                MsgBox(ex.Message)
                Exit Function
            End Try

            Application.DoEvents()

            ' When the caller matches VarConsultas.SenderName(), a new PivotGridControl replaces
            ' Pgrid, and measures go through AddMedidasEfectividad with the quoted list and
            ' MarcaEfectividad. Otherwise the existing Pgrid is reused and measures go through
            ' AddMedidas with the unquoted list.
            If senderName = VarConsultas.SenderName() Then
                Pgrid = New PivotGridControl()
                With Pgrid
                    ' BeginUpdate and EndUpdate batch the field changes, so the layout is
                    ' recalculated once instead of after each field is added.
                    .BeginUpdate()
                    .Fields.Clear()
                    ' Están definidos los apartados normales de Vertical y Horizontal

                    If VarCubo.VarCuboV IsNot Nothing Then
                        Dim mSplitV() As String = Split(VarCubo.VarCuboV.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddDimensiones((Split(VarCubo.VarCuboV.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.RowArea)
                    End If

                    If VarCubo.VarCuboH IsNot Nothing Then
                        Dim mSplitH() As String = Split(VarCubo.VarCuboH.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddDimensiones((Split(VarCubo.VarCuboH.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                    End If

                    If VarCubo.VarCuboF IsNot Nothing Then
                        Dim mSplitH() As String = Split(VarCubo.VarCuboF.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddDimensiones((Split(VarCubo.VarCuboF.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                    End If

                    AddMedidasEfectividad(VariablesTemporales.VarCuboM, MarcaEfectividad)

                    .EndUpdate()

                End With

            Else

                tempAñoMes = 0 'reiniciamos año mes para que no salgan columnas vacías en el cubo.

                'Añadimos todos los campos del cubo
                With Pgrid

                    ' The reused grid's fields are cleared first, so fields from an earlier cube
                    ' do not carry over.
                    .BeginUpdate()
                    .Fields.Clear()

                    If VarCubo.VarCuboV IsNot Nothing Then
                        Dim mSplitV() As String = Split(VarCubo.VarCuboV.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddDimensiones((Split(VarCubo.VarCuboV.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.RowArea)
                    End If

                    If VarCubo.VarCuboH IsNot Nothing Then
                        Dim mSplitH() As String = Split(VarCubo.VarCuboH.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddDimensiones((Split(VarCubo.VarCuboH.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.ColumnArea)
                    End If

                    If VarCubo.VarCuboF IsNot Nothing Then
                        Dim mSplitF() As String = Split(VarCubo.VarCuboF.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddDimensiones((Split(VarCubo.VarCuboF.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                    End If

                    If VarCubo.VarCuboM IsNot Nothing Then
                        Dim mSplitF() As String = Split(VarCubo.VarCuboM.Replace("'", ""), ",", , CompareMethod.Binary)
                        AddMedidas((Split(VarCubo.VarCuboM.Replace("'", ""), ",")), DevExpress.XtraPivotGrid.PivotArea.FilterArea)
                    End If

                    .EndUpdate()

                End With

            End If
            ' Removing each handler before adding it leaves exactly one subscription, even when
            ' the same Pgrid is reused across calls. RemoveHandler does nothing if the handler was
            ' not attached.
            RemoveHandler Pgrid.CellDoubleClick, AddressOf frmInformesDev.Pgrid_CellDoubleClick
            RemoveHandler Pgrid.FieldVisibleChanged, AddressOf frmInformesDev.Pgrid_FieldVisibleChanged
            AddHandler Pgrid.CellDoubleClick, AddressOf frmInformesDev.Pgrid_CellDoubleClick
            AddHandler Pgrid.FieldVisibleChanged, AddressOf frmInformesDev.Pgrid_FieldVisibleChanged

            With Pgrid
                .OptionsFilterPopup.ShowOnlyAvailableItems = True
                .BeginUpdate() 'AutoExpandGroups = true para expandir grupos automáticos (columnas temporales generalmente). EnableFieldValueMenu = Right click. .RowTotalsLocation = Abajo, Arriba
                ' Async mode lets the pivot compute its summaries off the UI thread.
                CType(.OptionsBehavior, DevExpress.XtraPivotGrid.PivotGridOptionsBehavior).UseAsyncMode = True
                .OptionsData.AutoExpandGroups = DevExpress.Utils.DefaultBoolean.False
                .OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control
                .OptionsHint.ShowHeaderHints = True
                .OptionsMenu.EnableFieldValueMenu = True
                .OptionsMenu.EnableHeaderAreaMenu = True
                .OptionsMenu.EnableHeaderMenu = True
                .OptionsView.RowTotalsLocation = PivotRowTotalsLocation.Far
                .OptionsCustomization.AllowCustomizationForm = True
                .OptionsCustomization.AllowPrefilter = True
                .OptionsData.FilterByVisibleFieldsOnly = True

                ' Data fields are locked to the data area, while every other field may move among
                ' the filter, column and row areas. Data cells use one foreground colour in
                ' forecast mode and another otherwise, and totals are bold in both.
                For Each field As PivotGridField In Pgrid.Fields
                    If field.Area = PivotArea.DataArea Then
                        field.AllowedAreas = PivotGridAllowedAreas.DataArea
                        If isPrevisiones Then
                            field.Appearance.Cell.ForeColor = Color.FromArgb(255, 156, 86)
                            field.Appearance.CellGrandTotal.ForeColor = Color.FromArgb(255, 156, 86)
                            field.Appearance.CellTotal.ForeColor = Color.FromArgb(255, 156, 86)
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
                        field.AllowedAreas = PivotGridAllowedAreas.FilterArea Or
                                                   PivotGridAllowedAreas.ColumnArea Or
                                                   PivotGridAllowedAreas.RowArea
                    End If
                Next

                ' AllowCustomizationForm was set True above. This later assignment wins, so the
                ' grid ends with the customization form disabled.
                .OptionsCustomization.CustomizationFormStyle = CustomizationFormStyle.Excel2007
                .OptionsCustomization.AllowHideFields = AllowHideFieldsType.Always
                .OptionsCustomization.AllowCustomizationForm = False

                .OptionsBehavior.SortBySummaryDefaultOrder = PivotSortBySummaryOrder.Ascending
                ' Population-enabled cubes hide all column totals and narrow where fields may go.
                ' Column and filter fields may switch only between those two areas, row fields
                ' stay in rows, and data fields stay in data.
                If is_CuboPoblacion() And senderName <> "Población" Then
                    .OptionsView.ShowColumnGrandTotalHeader = False
                    .OptionsView.ShowColumnGrandTotals = False
                    .OptionsView.ShowColumnTotals = False
                    'Habilitamos todos los campos. 
                    For Each FieldPobNuevo As PivotGridField In Pgrid.Fields
                        Select Case FieldPobNuevo.Area
                            Case DevExpress.XtraPivotGrid.PivotArea.ColumnArea
                                FieldPobNuevo.AllowedAreas = PivotGridAllowedAreas.FilterArea Or
                                                             PivotGridAllowedAreas.ColumnArea
                            Case DevExpress.XtraPivotGrid.PivotArea.RowArea
                                FieldPobNuevo.AllowedAreas = PivotGridAllowedAreas.RowArea
                            Case DevExpress.XtraPivotGrid.PivotArea.FilterArea
                                FieldPobNuevo.AllowedAreas = PivotGridAllowedAreas.FilterArea Or
                                                             PivotGridAllowedAreas.ColumnArea
                            Case DevExpress.XtraPivotGrid.PivotArea.DataArea
                                FieldPobNuevo.AllowedAreas = PivotGridAllowedAreas.DataArea
                        End Select
                    Next

                End If

                .OptionsMenu.EnableFormatRulesMenu = True

                ' The data source is assigned after EndUpdate, so binding happens against the
                ' finished field layout. BestFit then sizes the columns to the loaded rows.
                .EndUpdate()
                .DataSource = Ds.Tables("datos")
                .BestFit()

            End With

        Catch

            ' Failures during grid setup are reported with Err.Description, and the function
            ' returns False after closing the splash screen.
            SplashScreenManager.CloseForm(False)
            XtraMessageBox.Show("Error Generando Informe: " & vbCrLf & Err.Description, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try

        ' This point is reached only after the query returned rows within the limit and the grid
        ' was bound.
        Return True

    End Function


End Module
