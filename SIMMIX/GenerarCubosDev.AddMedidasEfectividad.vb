' Adds the effectiveness-measure columns to the pivot grid Pgrid as data-area fields, with the
' brand text in the Norm and Real captions. An empty matrix string adds nothing. The market column
' is added only when the matrix passes one of three checks. The other six fields are always added.
' The Norm, GOP, Ind and Segm fields use a Custom summary and rely on frmInformesDev handlers for
' summaries, display text and cell drawing, and this method attaches those handlers itself.
#Disable Warning BC42105 ' La función no devuelve un valor en todas las vías de acceso del código.
#Disable Warning BC42105 ' La función no devuelve un valor en todas las vías de acceso del código.
#Disable Warning BC42105 ' La función no devuelve un valor en todas las vías de acceso del código.

Partial Public Module GenerarCubosDev

    Private Sub AddMedidasEfectividad(Matriz As String, marca$)

        'Medidas de efectividad de los formularios:
        '------------------------------------------
        If Matriz.Length = 0 Then Exit Sub

        With Pgrid
            ' Or does not short-circuit, so all three checks run even after one returns True.
            If is_Matricul(Matriz.ToString) Or is_VO(Matriz.ToString) Or is_Ventas(Matriz.ToString) Then
                ' A new GUID name keeps each field distinct, even when the same data field is
                ' added again by a later call.
                Dim pgfMercado = New DevExpress.XtraPivotGrid.PivotGridField("mmes", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
                With pgfMercado
                    .CellFormat.FormatString = "#,0" 'FORMATO número
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "Merc"
                End With
                .Fields.Add(pgfMercado)
            End If

            ' With the Custom summary type, the grid raises CustomSummary for these cells instead
            ' of aggregating them itself. That handler is attached further down.
            Dim pgfNorm = New DevExpress.XtraPivotGrid.PivotGridField("Norm", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
            With pgfNorm
                .CellFormat.FormatString = "#,0" 'FORMATO número
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                ' For example, marca "ABC" gives the caption "ABC(Norm)".
                .Caption = marca & "(Norm)"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            ' AddHandler does not check for an existing subscription. Within this one call, the
            ' display-text handler is attached four times and the draw-cell handler twice, so each
            ' runs that many times per cell.
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            .Fields.Add(pgfNorm)

            Dim pgfMarca = New DevExpress.XtraPivotGrid.PivotGridField("marca", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
            With pgfMarca
                .CellFormat.FormatString = "#,0" 'FORMATO número
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .Caption = marca & "(Real)"
            End With
            .Fields.Add(pgfMarca)

            Dim pgfGOP = New DevExpress.XtraPivotGrid.PivotGridField("GOP", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
            With pgfGOP
                .CellFormat.FormatString = "#,0" 'FORMATO número
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                .Caption = "GOP"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            AddHandler Pgrid.CustomDrawCell, AddressOf frmInformesDev.Pgrid_CustomDrawCell
            .Fields.Add(pgfGOP)

            ' No format or summary type is set here, so this field uses the grid's defaults.
            Dim pgfGravedad = New DevExpress.XtraPivotGrid.PivotGridField("Gr", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
            With pgfGravedad
                .Caption = "Gr"
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            AddHandler Pgrid.CustomDrawCell, AddressOf frmInformesDev.Pgrid_CustomDrawCell
            .Fields.Add(pgfGravedad)

            Dim pgfIndice = New DevExpress.XtraPivotGrid.PivotGridField("Ind", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
            With pgfIndice
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                .Caption = "Indice"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            .Fields.Add(pgfIndice)

            Dim pgfSeg = New DevExpress.XtraPivotGrid.PivotGridField("Segm", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = System.Guid.NewGuid().ToString}
            With pgfSeg
                ' The percent format multiplies the value by 100, so 0.1234 shows as 12.34%.
                .CellFormat.FormatString = "#,0.00%" 'FORMATO %
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                .Caption = "% / Merc"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            ' The one CustomSummary handler serves every field here that has a Custom summary
            ' type.
            AddHandler Pgrid.CustomSummary, AddressOf frmInformesDev.Pgrid_CustomSummaryEvent
            .Fields.Add(pgfSeg)

            ' The percent style is applied after the field is already in the grid's Fields
            ' collection.
            SetStylePorc(pgfSeg, Pgrid)
        End With
    End Sub

End Module
