' Builds DevExpress pivot grids from a DataTable for several report layouts, each docked to fill
' its container. Each builder hooks the shared cell-text handler and adds dimension and measure
' fields between BeginUpdate and EndUpdate. It then binds the table and best-fits the columns;
' most builders also apply retoquesPgrid first, and the three share layouts then sort rows through
' aplicarOrden by named percentage measures. The measure helpers differ in summary type (Max or
' Sum) and in percent display. The comparison layout adds an unbound difference field and a red
' rule for negative cells.
Imports System.Drawing
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class pivotGrid_Manager
    Inherits pivotGrid_ManagerBase
    ''' <summary>
    ''' Backing field for Instance; stays Nothing until the property is first read.
    ''' </summary>
    Private Shared FInstance As pivotGrid_Manager = Nothing
    ''' <summary>
    ''' Creates the shared manager on first read and returns the same one afterwards; it is typed as
    ''' Object, so callers reach the builders late-bound or by casting.
    ''' </summary>
    Public Shared ReadOnly Property Instance As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New pivotGrid_Manager()
            End If
            Return FInstance
        End Get
    End Property

    ''' <summary>
    ''' Rows nest Provincia then Marca, and all three measures read the "Mat" column: a raw Max
    ''' value, a hidden PMES share of the column grand total and a visible SPMES share within the
    ''' column. The hidden PMES field stays in Fields so aplicarOrden can still sort provinces by
    ''' it.
    ''' </summary>
    Public Function crearPivotGridProvincial(ByVal dt As DataTable) As DevExpress.XtraPivotGrid.PivotGridControl
        Try
            Dim pGrid As New DevExpress.XtraPivotGrid.PivotGridControl
            AddHandler pGrid.CustomCellDisplayText, AddressOf pGrid_CustomCellDisplayText
            With pGrid
                ' Fields are added while updates are suspended; EndUpdate comes before DataSource
                ' so the table is processed against the final field set.
                .BeginUpdate()
                .Fields.Clear()
                .Fields.Add(addDimnension("Provincia", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Marca", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addMedida("Mat"))
                .Fields.Add(addMedida("Mat", True, "Peso P", "PMES", DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal, False))
                .Fields.Add(addMedida("Mat", True, "MS P", "SPMES", DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn))
                .EndUpdate()
                Me.retoquesPgrid(pGrid)
                .DataSource = dt
                .BestFit()
                .Dock = DockStyle.Fill
                ' Must run after the fields exist, since aplicarOrden finds the row field and the
                ' PMES/SPMES measures by looking them up in Fields.
                Me.aplicarOrden(pGrid, "Provincia")
            End With
            Return pGrid
        Catch ex As Exception
            ' Rethrows with the original stack; the Try adds no handling of its own.
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Same layout as the provincial grid but keyed by the "Concesion" column captioned
    ''' "Concesión"; the key passed to aplicarOrden is the unaccented field name, not the caption.
    ''' </summary>
    Public Function crearPivotGridConcesion(ByVal dt As DataTable) As DevExpress.XtraPivotGrid.PivotGridControl
        Try
            Dim pGrid As New DevExpress.XtraPivotGrid.PivotGridControl
            AddHandler pGrid.CustomCellDisplayText, AddressOf pGrid_CustomCellDisplayText
            With pGrid
                .BeginUpdate()
                .Fields.Clear()
                .Fields.Add(addDimnension("Concesion", DevExpress.XtraPivotGrid.PivotArea.RowArea, "Concesión"))
                .Fields.Add(addDimnension("Marca", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addMedida("Mat"))
                .Fields.Add(addMedida("Mat", True, "Peso P", "PMES", DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal, False))
                .Fields.Add(addMedida("Mat", True, "MS P", "SPMES", DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn))
                .EndUpdate()
                Me.retoquesPgrid(pGrid)
                .DataSource = dt
                .BestFit()
                .Dock = DockStyle.Fill
                ' The Select in aplicarOrden only knows "Provincia", "Concesion" and "PuntoVenta",
                ' so this key must match one of them exactly.
                Me.aplicarOrden(pGrid, "Concesion")
            End With
            Return pGrid
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same layout over the "PV" column captioned "Punto Venta".
    ''' </summary>
    Public Function crearPivotGridPuntoVenta(ByVal dt As DataTable) As DevExpress.XtraPivotGrid.PivotGridControl
        Try
            Dim pGrid As New DevExpress.XtraPivotGrid.PivotGridControl
            AddHandler pGrid.CustomCellDisplayText, AddressOf pGrid_CustomCellDisplayText
            With pGrid
                .BeginUpdate()
                .Fields.Clear()
                .Fields.Add(addDimnension("PV", DevExpress.XtraPivotGrid.PivotArea.RowArea, "Punto Venta"))
                .Fields.Add(addDimnension("Marca", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addMedida("Mat"))
                .Fields.Add(addMedida("Mat", True, "Peso P", "PMES", DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal, False))
                .Fields.Add(addMedida("Mat", True, "MS P", "SPMES", DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn))
                .EndUpdate()
                Me.retoquesPgrid(pGrid)
                .DataSource = dt
                .BestFit()
                .Dock = DockStyle.Fill
                ' aplicarOrden translates "PuntoVenta" to the "PV" field; passing "PV" here would
                ' match no case and leave the row field Nothing.
                Me.aplicarOrden(pGrid, "PuntoVenta")
            End With
            Return pGrid
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Ten row dimensions nest in the order added, outermost first, over a single summed
    ''' registrations measure. Unlike the share layouts, retoquesPgrid and aplicarOrden are not
    ''' called, so rows keep the grid's default order.
    ''' </summary>
    Public Function crearPivotGridMatriculacionesPotencial(ByVal dt As DataTable) As DevExpress.XtraPivotGrid.PivotGridControl
        Try
            Dim pGrid As New DevExpress.XtraPivotGrid.PivotGridControl
            AddHandler pGrid.CustomCellDisplayText, AddressOf pGrid_CustomCellDisplayText
            With pGrid
                .BeginUpdate()
                .Fields.Clear()
                .Fields.Add(addDimnension("Área Manager", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Zona", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Concesión", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("PuntoVenta", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Marca", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Modelo", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Municipio", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("CP", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Canal", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Subcanal", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                ' Sum rather than Max, so each cell totals every source row in its group, e.g.
                ' rows of 5 and 8 give 13.
                .Fields.Add(addMedidaSum("Matriculaciones"))
                .EndUpdate()
                .DataSource = dt
                .BestFit()
                .Dock = DockStyle.Fill
            End With
            Return pGrid
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Points of sale as rows crossed by Tiempo as columns, with four Max measures.
    ''' </summary>
    Public Function crearPivotGridDistanciaDesplazamiento(ByVal dt As DataTable) As DevExpress.XtraPivotGrid.PivotGridControl
        Try
            Dim pGrid As New DevExpress.XtraPivotGrid.PivotGridControl
            AddHandler pGrid.CustomCellDisplayText, AddressOf pGrid_CustomCellDisplayText
            With pGrid
                .BeginUpdate()
                .Fields.Clear()
                .Fields.Add(addDimnension("PuntoVenta", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Tiempo", DevExpress.XtraPivotGrid.PivotArea.ColumnArea))

                .Fields.Add(addMedida("Mat"))
                .Fields.Add(addMedida("Pot"))
                ' Overrides addMedida's integer format with two decimals, so 12.345 shows as 12.35
                ' instead of 12.
                Dim f = addMedida("MS")
                f.CellFormat.FormatString = "#,0.00"
                .Fields.Add(f)
                .Fields.Add(addMedida("Pob"))

                ' Row grand totals are hidden; with Max summaries such a total would show the
                ' largest value, not a sum.
                .OptionsView.ShowRowGrandTotals = False
                .EndUpdate()
                Me.retoquesPgrid(pGrid)
                .DataSource = dt
                .BestFit()
                .Dock = DockStyle.Fill

            End With
            Return pGrid
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The two measure column names are built from the items selected in
    ''' frmSeleccionRedSimulacion's cmbRedes and cmbRedesSim, so the table must contain columns
    ''' named "Mats - " followed by each selected item's text. A third, unbound field shows their
    ''' difference per cell.
    ''' </summary>
    Public Function crearPivotGridComparativaMatriculaciones(ByVal dt As DataTable) As DevExpress.XtraPivotGrid.PivotGridControl
        Try
            Dim pGrid As New DevExpress.XtraPivotGrid.PivotGridControl
            AddHandler pGrid.CustomCellDisplayText, AddressOf pGrid_CustomCellDisplayText
            ' Created outside the With so the same reference can be added to the grid and later
            ' targeted by the format condition.
            Dim fieldIncremento As New DevExpress.XtraPivotGrid.PivotGridField("Inc", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pGrid
                .BeginUpdate()
                .Fields.Clear()
                .Fields.Add(addDimnension("Zona", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("Concesión", DevExpress.XtraPivotGrid.PivotArea.RowArea))
                .Fields.Add(addDimnension("PuntoVenta", DevExpress.XtraPivotGrid.PivotArea.RowArea))

                .Fields.Add(addDimnension("marca", DevExpress.XtraPivotGrid.PivotArea.ColumnArea))
                ' If both combos select the same item, both measures get the same field name, the
                ' lookups on the expression resolve to the same field, and the variation becomes
                ' [X] - [X], which is 0.
                .Fields.Add(addMedidaSum("Mats - " & frmSeleccionRedSimulacion.cmbRedes.SelectedItem))
                .Fields.Add(addMedidaSum("Mats - " & frmSeleccionRedSimulacion.cmbRedesSim.SelectedItem))

                With fieldIncremento
                    .Name = "Variación"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = FormatType.Custom
                    .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                    ' Makes the expression operate on each cell's already summed values instead of
                    ' per source row; e.g. simulated 120 and current 100 in one cell give a
                    ' Variación of 20.
                    pGrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                    ' ExpressionFieldName yields the identifiers the expression language accepts;
                    ' the order is simulated minus current, so a positive value means the
                    ' simulated network has more registrations.
                    .UnboundExpression = String.Format("[{0}] - [{1}]", pGrid.Fields("Mats - " & frmSeleccionRedSimulacion.cmbRedesSim.SelectedItem).ExpressionFieldName, pGrid.Fields("Mats - " & frmSeleccionRedSimulacion.cmbRedes.SelectedItem).ExpressionFieldName)
                    .Caption = "Variación"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                End With
                .Fields.Add(fieldIncremento)

                .OptionsView.ShowRowGrandTotals = True
                .EndUpdate()
                Me.retoquesPgrid(pGrid)
                .DataSource = dt
                .BestFit()
                .Dock = DockStyle.Fill
            End With
            ' Added after the grid is built because it references fieldIncremento, which must
            ' already belong to the grid.
            Dim formatCondition As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
            With formatCondition
                .Field = fieldIncremento
                .ApplyToCustomTotalCell = True
                .ApplyToGrandTotalCell = True
                .ApplyToTotalCell = True
                .ApplyToCell = True
                ' Less compares each Variación cell against Value1, so only negative values take
                ' the dark red colour; with the ApplyTo flags above this covers ordinary, total,
                ' custom total and grand total cells.
                .Condition = DevExpress.XtraGrid.FormatConditionEnum.Less
                .Value1 = 0
                .Value2 = 0
                .Appearance.ForeColor = Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(21, Byte), Integer))
                .Appearance.Options.UseForeColor = True
                .Appearance.Options.UseFont = True
            End With
            pGrid.FormatConditions.Add(formatCondition)
            Return pGrid
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns a row or column dimension whose FieldName is the given column; an empty caption
    ''' falls back to the column name, so the header shows it unchanged.
    ''' </summary>
    Private Function addDimnension(ByVal name As String, ByVal pivotArea As DevExpress.XtraPivotGrid.PivotArea, Optional ByVal caption As String = "") As DevExpress.XtraPivotGrid.PivotGridField
        Try
            If caption = "" Then caption = name
            Dim pivotGridField As New DevExpress.XtraPivotGrid.PivotGridField(name, pivotArea)
            With pivotGridField
                .FieldName = name
                .Caption = caption
            End With
            Return pivotGridField
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Max measure: when several source rows fall in one cell it shows the largest, e.g. 5 and 8
    ''' give 8. The GUID name keeps repeated measures over the same column distinct and stops them
    ''' matching the PMES or SPMES names that aplicarOrden looks for.
    ''' </summary>
    Private Function addMedida(ByVal field As String) As DevExpress.XtraPivotGrid.PivotGridField
        Try
            Dim pivotGridField As New DevExpress.XtraPivotGrid.PivotGridField(field, DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pivotGridField
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .Caption = field
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Max
            End With
            Return pivotGridField
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same as addMedida but summing, e.g. 5 and 8 give 13.
    ''' </summary>
    Private Function addMedidaSum(ByVal field As String) As DevExpress.XtraPivotGrid.PivotGridField
        Try
            Dim pivotGridField As New DevExpress.XtraPivotGrid.PivotGridField(field, DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pivotGridField
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .Caption = field
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
            End With
            Return pivotGridField
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Percentage measure: the summarised value is shown relative to the total chosen by
    ''' summaryDisplayType, with two decimals, e.g. 25 against a column total of 200 shows 12.50%.
    ''' The explicit name lets aplicarOrden find it; a hidden field still remains in Fields and can
    ''' drive sorting.
    ''' </summary>
    Private Function addMedida(ByVal field As String, ByVal esPorcentaje As Boolean, ByVal caption As String, ByVal name As String, ByVal summaryDisplayType As DevExpress.Data.PivotGrid.PivotSummaryDisplayType, Optional ByVal visible As Boolean = True) As DevExpress.XtraPivotGrid.PivotGridField
        Try
            Dim pivotGridField As New DevExpress.XtraPivotGrid.PivotGridField
            With pivotGridField
                .Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
                .Name = name
                .FieldName = field
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .Caption = caption
                .SummaryDisplayType = summaryDisplayType
                .Visible = visible
            End With
            Return pivotGridField
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Blanks zero-percent cells for data fields whose string form ends with one of the listed
    ''' suffixes. Any exception is swallowed, so a failure here leaves the default text instead of
    ''' breaking painting.
    ''' </summary>
    Private Sub pGrid_CustomCellDisplayText(sender As Object, e As DevExpress.XtraPivotGrid.PivotCellDisplayTextEventArgs)
        Try

            If e.DataField.ToString.EndsWith("% / total") Or e.DataField.ToString.EndsWith("% / subt.") Or e.DataField.ToString.EndsWith("% / Gr. total") Or e.DataField.ToString.EndsWith("% / total H.") Or e.DataField.ToString.EndsWith("% aa / tot.") Or e.DataField.ToString.EndsWith("% aa / subt.") Or e.DataField.ToString.EndsWith("% / Gr. total aa") Or e.DataField.ToString.EndsWith("% / total H. aa") Then
                ' Only the exact text "0,00%" is cleared, the comma-decimal form of the "#,0.00%"
                ' format; under a culture with a point separator the text reads "0.00%" and stays
                ' visible.
                If e.DisplayText = "0,00%" Then
                    e.DisplayText = ""
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shared post-layout adjustments; the builders that use it call it after EndUpdate and before
    ''' setting DataSource.
    ''' </summary>
    Private Sub retoquesPgrid(ByRef pGrid As DevExpress.XtraPivotGrid.PivotGridControl)
        retoquesPgridExtracted(pGrid)
    End Sub

    ''' <summary>
    ''' Maps tipo to the outer row field, then scans the measures by Name: PMES sorts that row field
    ''' descending by its share of the grand total, and SPMES sorts Marca descending within each
    ''' parent by its column share. An unknown tipo leaves field Nothing, so meeting PMES then
    ''' throws, and the error is rethrown.
    ''' </summary>
    Private Sub aplicarOrden(ByRef pGrid As DevExpress.XtraPivotGrid.PivotGridControl, ByVal tipo As String)
        Try
            Dim field As DevExpress.XtraPivotGrid.PivotGridField = Nothing

            Select Case tipo
                Case "Provincia"
                    field = pGrid.Fields("Provincia")
                Case "Concesion"
                    field = pGrid.Fields("Concesion")
                Case "PuntoVenta"
                    field = pGrid.Fields("PV")
            End Select

            ' Only fields named through the percentage overload of addMedida can match here;
            ' GUID-named measures and dimensions pass through unchanged.
            For Each medida As DevExpress.XtraPivotGrid.PivotGridField In pGrid.Fields
                Select Case medida.Name
                    Case "PMES"
                        field.SortOrder = DevExpress.XtraPivotGrid.PivotSortOrder.Descending
                        field.SortBySummaryInfo.Field = medida
                    Case "SPMES"
                        pGrid.Fields("Marca").SortOrder = DevExpress.XtraPivotGrid.PivotSortOrder.Descending
                        pGrid.Fields("Marca").SortBySummaryInfo.Field = medida
                End Select
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
