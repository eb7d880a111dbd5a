' Builds the measure columns for the effectiveness analysis in the shared pivot grid Pgrid. A
' single routine appends up to seven data-area fields. The order in which they are added is the
' order they appear as data columns. It also wires grid events to handlers on frmInformesDev,
' which supply custom summaries, display text and cell drawing for those fields. Every field whose
' SummaryType is Custom relies on the CustomSummary handler to produce its values.
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid

Imports DevExpress.XtraPivotGrid.Customization

Partial Public Module GenerarCubosDev
  
#Region "Analisis Carga Imput"



  

    ''' <summary>
    ''' Matriz decides whether the Merc column is included, and marca labels the Norm and Real
    ''' captions; for marca "ABC" the captions become "ABC(Norm)" and "ABC(Real)".
    ''' </summary>
    Private Sub AddMedidasEfectividad(ByVal Matriz As String,
                        ByVal marca As String)


        ' An empty matrix identifier leaves the grid untouched, so no fields or handlers are
        ' added.
        If Matriz.Length = 0 Then Exit Sub


        With Pgrid
            ' Merc is added only for matrices accepted by one of these three checks; for any other
            ' matrix the data area starts with the Norm column.
            If is_Matricul(Matriz.ToString) Or is_VO(Matriz.ToString) Or is_Ventas(Matriz.ToString) Then
                ' Reads the "mmes" column; the "#,0" pattern shows 12345.6 as 12,346.
                Dim pvMerc As New PivotGridField("mmes", DevExpress.XtraPivotGrid.PivotArea.DataArea)
                With pvMerc
                    .Name = System.Guid.NewGuid.ToString ' Identificador único de cada campo      
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "Merc"

                End With
                Pgrid.Fields.Add(pvMerc)
            End If


            ' Norm's value comes from the custom summary, and its text can be adjusted by the
            ' display text handler registered just below.
            Dim pvNorm As New PivotGridField("Norm", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pvNorm
                .Name = System.Guid.NewGuid.ToString ' Identificador único de cada campo      
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal 'PARA QUE SALGA A LA DERECHA EN LOS NUMEROS !!
                .Caption = marca + "(Norm)"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText

            Pgrid.Fields.Add(pvNorm)

            ' Bound to the column literally named "marca"; the marca parameter only changes the
            ' caption, not which data column is read.
            Dim pvReal As New PivotGridField("marca", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pvReal
                .Name = System.Guid.NewGuid.ToString ' Identificador único de cada campo      
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .Caption = marca + "(Real)"
            End With
            Pgrid.Fields.Add(pvReal)

            Dim pvGOP As New PivotGridField("GOP", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pvGOP
                .Name = System.Guid.NewGuid.ToString ' Identificador único de cada campo      
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal 'PARA QUE SALGA A LA DERECHA EN LOS NUMEROS !!
                .Caption = "GOP"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            ' CustomDrawCell is attached here, so the drawing handler sees the cells of GOP, Gr
            ' and every later field.
            AddHandler Pgrid.CustomDrawCell, AddressOf frmInformesDev.Pgrid_CustomDrawCell
            Pgrid.Fields.Add(pvGOP)
            ' Gr keeps the default summary and has no cell format, unlike the other measures.
            Dim PvGrupo As New PivotGridField("Gr", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With PvGrupo
                .Name = System.Guid.NewGuid.ToString ' Identificador único de cada campo   
                .Caption = "Gr"
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            AddHandler Pgrid.CustomDrawCell, AddressOf frmInformesDev.Pgrid_CustomDrawCell
            Pgrid.Fields.Add(PvGrupo)

            ' Indice sets a custom format type but no format string, so its visible text is left
            ' to the display text handler.
            Dim pvIndice As New PivotGridField("Ind", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pvIndice
                .Name = System.Guid.NewGuid.ToString ' Identificador único de cada campo   
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal 'PARA QUE SALGA A LA DERECHA EN LOS NUMEROS !!
                .Caption = "Indice"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
            Pgrid.Fields.Add(pvIndice)

            Dim pvporce As New PivotGridField("Segm", DevExpress.XtraPivotGrid.PivotArea.DataArea)
            With pvporce
                .Name = System.Guid.NewGuid.ToString    ' Identificador único de cada campo      
                ' The percent pattern multiplies by 100, so a summary of 0.125 shows as 12.50%.
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal 'PARA QUE SALGA A LA DERECHA EN LOS NUMEROS !!
                .Caption = "% / Merc"
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            ' The CustomSummary handler is attached only here, after Norm, GOP and Indice were
            ' already added; all four custom-summary fields depend on it.
            AddHandler Pgrid.CustomSummary, AddressOf frmInformesDev.Pgrid_CustomSummaryEvent
            Pgrid.Fields.Add(pvporce)
            ' The percentage styling receives the field after it is already in the grid's Fields
            ' collection.
            SetStylePorc(pvporce, Pgrid)
        End With
    End Sub

#End Region

End Module
