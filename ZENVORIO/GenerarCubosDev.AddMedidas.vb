' Turns a comma-separated list of measure names, read from VarCubo.VarCuboM, into data-area fields
' on the shared pivot grid pgrid. Each recognised name adds one visible field, sometimes preceded
' by a hidden summed helper field that a later expression reads. Derived measures are unbound
' fields whose expression text embeds the ExpressionFieldName of fields already in the grid. Those
' fields are looked up by bound field name while the text is built, so base measures such as the
' mmes column must come from earlier entries in the list. Some entries also subscribe handlers
' from frmInformesDev, switch the grid to summary-value expression mode, or raise the module flag
' isCubeTotalRow. A share-difference field is inserted after every second column-share entry.
Imports DevExpress.Data
Imports DevExpress.XtraPivotGrid
Imports Instalador

Partial Public Module GenerarCubosDev

    ''' <summary>
    ''' The Matriz argument only decides whether anything is done: a zero-length array returns at
    ''' once. Otherwise it is replaced by the list split from VarCubo.VarCuboM, so the measures are
    ''' never taken from its contents. Entries are handled strictly in list order, and a field's
    ''' place in the data area follows its entry's place in the list.
    ''' </summary>
    Private Sub AddMedidas(ByVal Matriz() As String, ByVal areaPivot As PivotArea)

        'declaramos las variables
        Dim z As Integer = 0
        ' One-based position of the current entry in the list, used as AreaIndex by every field
        ' that sets one. It advances for each entry, matched or not, so an unrecognised name
        ' leaves a gap in the ordering.
        Dim nfila As Integer = 1
        Dim Grid As PivotGridControl

        ' Becomes 1 once the hidden facturax sum field has been added, so Precio and Valor €
        ' together add that helper only once per call. Whichever of them comes first decides the
        ' helper's format string.
        Dim aux_analisis As Integer = 0
        Dim Varnombre As String

        ' The same one-time guard, here for the hidden invprmc sum field shared by Promoción and
        ' Inv. Promocional.
        Dim cont_eq As Integer = 0

        ' Only the length is tested; an array holding a single empty string has length 1 and still
        ' lets the method go on to VarCubo.VarCuboM.
        If Matriz.Length = 0 Then Exit Sub
        ' Visual Basic identifiers ignore case, so pgrid, Pgrid and Grid below all refer to this
        ' one grid instance: fields are added through one name while expressions are read through
        ' the other.
        Grid = pgrid

        'for para sacar las medidas
        Matriz = Split(VarCubo.VarCuboM.Replace("'", ""), ",")
        ' The list is VarCubo.VarCuboM with every single quote removed and split on commas.
        ' Entries are not trimmed, so each must match a literal below exactly, spaces and trailing
        ' dots included; for example 'Matricul.','Matr. aa.' becomes the entries Matricul. and
        ' Matr. aa. The If blocks are separate rather than chained, but their literals are all
        ' distinct, so an entry adds at most one group of fields and an unknown entry adds
        ' nothing.
        For Each Varnombre In Matriz
            If Varnombre = "Matricul." Then
                ' Base monthly measure. The constructor's first argument is the bound field name,
                ' so this field sums the mmes column with the default Sum summary and a
                ' whole-number format. Later expressions find it through
                ' pgrid.Fields.Item("mmes"), so it has to precede them in the list.
                Dim PivotGridField8 As New PivotGridField("mmes", PivotArea.DataArea)
                With PivotGridField8
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    ' A fresh GUID as Name keeps field names distinct even when the same column is
                    ' added more than once. The blocks that use the entry text as Name stay
                    ' distinct only while entries do not repeat.
                    .Name = Guid.NewGuid.ToString
                End With
                Grid.Fields.Add(PivotGridField8)
            End If
            ' Three different entry names share one definition: each adds a summed field over the
            ' mmesa column and differs only in caption.
            If Varnombre = "Matr. aa." Or Varnombre = "VO aa." Or Varnombre = "Vtas. aa." Then
                Dim PivotGridField8 As New PivotGridField("mmesa", PivotArea.DataArea)
                With PivotGridField8
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Name = Guid.NewGuid.ToString
                End With
                Grid.Fields.Add(PivotGridField8)
            End If
            ' Both growth entries compute the same expression over whatever mmes and mmesa fields
            ' exist; the VO in the caption does not change which columns are used.
            If Varnombre = "% ^ aa." Or Varnombre = "% ^ aa. VO" Then
                Dim PivotGridField1 As New PivotGridField("Inc", PivotArea.DataArea)
                With PivotGridField1
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Decimal
                    ' This option belongs to the whole grid, not to this field. UseSummaryValues
                    ' makes expressions work on the summed values of each cell, so the result is a
                    ' ratio of totals rather than a total of per-row ratios. The population-rate
                    ' blocks keep row-level evaluation through their own field setting, so this
                    ' grid-wide mode holds for every other expression field.
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' The expression text is assembled now, so fields bound to mmesa and mmes must
                    ' already be in the grid from earlier entries. It yields mmes / mmesa - 1, or
                    ' 0 when mmesa is 0. With mmes 120 and mmesa 100 the cell is 0.2, shown as
                    ' 20.00% by the format above, and with mmesa 0 it shows 0.00%.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmesa").ExpressionFieldName & "]==0,0,(([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmesa").ExpressionFieldName & "])-1))"

                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom

                End With
                Grid.Fields.Add(PivotGridField1)
                'Establecemos el estilo para el % de evolución según su valor
                SetStylePorc(PivotGridField1, pgrid)
            End If
            If Varnombre = "% / total" Or Varnombre = "% / total VO" Then
                ' The constructor name PMES is replaced by FieldName = "mmes" below, so this field
                ' sums the same column as Matricul. and only its display differs.
                Dim PivotGridField2 As New PivotGridField("PMES", PivotArea.DataArea)
                With PivotGridField2
                    .Name = Varnombre
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "Df1"
                    ' Each cell is shown as its share of its column grand total; a cell summing 30
                    ' in a column whose grand total is 120 displays 25.00%.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
                End With
                ' AddHandler adds a new subscription on every call, even for the same method, so
                ' the display-text handler is attached only when an entry that reaches one of
                ' these lines is present, and once for each such entry.
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(PivotGridField2)
                ' z counts column-share entries, that is % / total and % aa / tot. with their VO
                ' forms. When it reaches 2, the check after the blocks adds the Dif. Cuotas field
                ' for this pair.
                z = z + 1
            End If
            If Varnombre = "% / Gr. total" Or Varnombre = "% / Gr. total VO" Then
                Dim PivotGridField3 As New PivotGridField("PGMES", PivotArea.DataArea)
                With PivotGridField3
                    .Name = Varnombre
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "Df1"
                    ' Share of the overall grand total instead of the column grand total: a cell
                    ' of 30 in a grid whose grand total is 600 shows 5.00%.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfGrandTotal
                End With
                Grid.Fields.Add(PivotGridField3)
            End If
            If Varnombre = "% / total H." Or Varnombre = "% / total H. VO" Then
                Dim PivotGridField4 As New PivotGridField("PHMES", PivotArea.DataArea)
                With PivotGridField4
                    .Name = Varnombre
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "Df1"
                    ' Share of the row total: a cell of 30 in a row totalling 60 shows 50.00%.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                End With
                Grid.Fields.Add(PivotGridField4)
            End If
            If Varnombre = "% aa / tot." Or Varnombre = "% aa / tot. VO" Then
                ' Year-before counterpart of % / total: it is bound to mmesa, shows the share of
                ' the column grand total, and also advances z toward the share-difference field.
                Dim PivotGridField4 As New PivotGridField("PMESA", PivotArea.DataArea)
                With PivotGridField4
                    .Name = Varnombre
                    .FieldName = "mmesa"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "Df2"
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
                End With
                Grid.Fields.Add(PivotGridField4)
                z = z + 1
            End If
            If Varnombre = "% / Gr. total aa" Or Varnombre = "% / Gr. total VO aa" Then
                ' PGMESA is replaced by mmesa, giving the year-before share of the overall grand
                ' total.
                Dim PivotGridField5 As New PivotGridField("PGMESA", PivotArea.DataArea)
                With PivotGridField5
                    .Name = Varnombre
                    .FieldName = "mmesa"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "Df1"
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfGrandTotal
                End With
                Grid.Fields.Add(PivotGridField5)
            End If
            If Varnombre = "% / total H. aa" Or Varnombre = "% / total H. VO aa" Then
                ' Year-before share of the row total, computed over mmesa.
                Dim PivotGridField4 As New PivotGridField("PHMESA", PivotArea.DataArea)
                With PivotGridField4
                    .Name = Varnombre
                    .FieldName = "mmesa"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "Df1"
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                End With
                Grid.Fields.Add(PivotGridField4)
            End If
            If Varnombre = "% / subt." Or Varnombre = "% / subt. VO" Then
                Dim pivotgridfield8 As New PivotGridField("PSMES", PivotArea.DataArea)
                With pivotgridfield8
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    ' Percent of the column total, which the library keeps apart from the column
                    ' grand total used by % / total; a cell of 30 against a total of 90 shows
                    ' 33.33%.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                End With
                Grid.Fields.Add(pivotgridfield8)
            End If
            If Varnombre = "Ind.EQ." Then
                ' Bound to mmes like the share fields; only the display type below changes what
                ' the cell shows.
                Dim pivotgridfield9 As New PivotGridField("EQ", PivotArea.DataArea)
                With pivotgridfield9
                    .Name = Varnombre
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .UnboundFieldName = "DfEq"
                    ' Index display computes (cell × grand total) / (row total × column total). A
                    ' cell of 10 with grand total 200, row total 40 and column total 50 shows
                    ' 1.00. Values above 1 mean the cell is larger than its row and column totals
                    ' alone would predict.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.Index
                End With
                Grid.Fields.Add(pivotgridfield9)
            End If
            If Varnombre = "% aa / subt." Or Varnombre = "% aa / subt. VO" Then
                ' Year-before percent of the column total, the same as % / subt. but over mmesa.
                Dim pivotgridfield10 As New PivotGridField("PSMESA", PivotArea.DataArea)
                With pivotgridfield10
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "mmesa"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                End With
                Grid.Fields.Add(pivotgridfield10)
            End If
            If Varnombre = "Ranking" Then
                Dim pivotgridfield6 As New PivotGridField("RM", PivotArea.DataArea)
                With pivotgridfield6
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    ' Ranks each cell within its column by the summed mmes value, largest first;
                    ' column values 50, 80 and 20 show 2, 1 and 3.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInColumnLargestToSmallest
                End With
                Grid.Fields.Add(pivotgridfield6)
            End If
            If Varnombre = "Rank" Then
                'Declaramos la columan como no evaluada.
                Dim pivotgridfield7 As New PivotGridField("RMnew", PivotArea.DataArea)
                With pivotgridfield7
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "Rank"
                    .AreaIndex = nfila
                End With
                ' No display type is set, so this field shows the summed mmes value unless the
                ' frmInformesDev CustomCellValue handler changes it. That handler is subscribed
                ' only when Rank is listed.
                AddHandler Pgrid.CustomCellValue, AddressOf frmInformesDev.PGrid_CustomCellValue
                Grid.Fields.Add(pivotgridfield7)
            End If
            If Varnombre = "Rkg. aa." Then
                ' The same ranking as Ranking, but over the year-before column mmesa.
                Dim pivotgridfield6 As New PivotGridField("RMA", PivotArea.DataArea)
                With pivotgridfield6
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "mmesa"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.RankInColumnLargestToSmallest
                End With
                Grid.Fields.Add(pivotgridfield6)
            End If
            If Varnombre = "Pob" Then
                ' Each Pob entry (Pob, then Pob.1 to Pob.5) adds a visible Sum field over the
                ' column of the same name, and each also subscribes the shared display-text
                ' handler.
                Dim pivotgridfield1 As New PivotGridField("Pob", PivotArea.DataArea)
                With pivotgridfield1
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .FieldName = "Pob"
                    .Caption = Varnombre
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .AreaIndex = nfila
                    .Visible = True
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(pivotgridfield1)
            End If
            If Varnombre = "T.Pob" Then
                ' Each T.Pob entry adds an unbound Integer field with no expression assigned in
                ' this method. ShowUnboundExpressionMenu lets the user open the expression editor
                ' from the field's context menu and write one.
                Dim pivotgridfield2 As New PivotGridField("tasaPob", PivotArea.DataArea)
                With pivotgridfield2
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Integer
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    ' Row-level evaluation for this field only; see the note at the growth block.
                    .UnboundExpressionMode = FieldUnboundExpressionMode.DataSource
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Options.ShowUnboundExpressionMenu = True
                End With
                Grid.Fields.Add(pivotgridfield2)
            End If
            If Varnombre = "Pob.1" Then
                ' Follows the Pob pattern over column Pob1; the numbered pairs up to 5 differ only
                ' in bound column, field name and caption.
                Dim pivotgridfield7 As New PivotGridField("Pob1", PivotArea.DataArea)
                With pivotgridfield7
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .FieldName = "Pob1"
                    .Caption = Varnombre
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .AreaIndex = nfila
                    .Visible = True
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(pivotgridfield7)
            End If
            If Varnombre = "T.Pob.1" Then
                ' Pairs with Pob.1 in the same way T.Pob pairs with Pob; nothing in this method
                ' ties their values together.
                Dim pivotgridfield8 As New PivotGridField("tasaPob1", PivotArea.DataArea)
                With pivotgridfield8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Integer
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundExpressionMode = FieldUnboundExpressionMode.DataSource
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Options.ShowUnboundExpressionMenu = True
                End With
                Grid.Fields.Add(pivotgridfield8)
            End If
            If Varnombre = "Pob.2" Then
                Dim pivotgridfield7 As New PivotGridField("Pob2", PivotArea.DataArea)
                With pivotgridfield7
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .FieldName = "Pob2"
                    .Caption = Varnombre
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .AreaIndex = nfila
                    .Visible = True
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(pivotgridfield7)
            End If
            If Varnombre = "T.Pob.2" Then
                Dim pivotgridfield8 As New PivotGridField("tasaPob2", PivotArea.DataArea)
                With pivotgridfield8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Integer
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundExpressionMode = FieldUnboundExpressionMode.DataSource
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Options.ShowUnboundExpressionMenu = True
                End With
                Grid.Fields.Add(pivotgridfield8)
            End If
            If Varnombre = "Pob.3" Then
                Dim pivotgridfield7 As New PivotGridField("Pob3", PivotArea.DataArea)
                With pivotgridfield7
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .FieldName = "Pob3"
                    .Caption = Varnombre
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .AreaIndex = nfila
                    .Visible = True
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(pivotgridfield7)
            End If
            If Varnombre = "T.Pob.3" Then
                Dim pivotgridfield8 As New PivotGridField("tasaPob3", PivotArea.DataArea)
                With pivotgridfield8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Integer
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundExpressionMode = FieldUnboundExpressionMode.DataSource
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Options.ShowUnboundExpressionMenu = True
                End With
                Grid.Fields.Add(pivotgridfield8)
            End If

            If Varnombre = "Pob.4" Then
                Dim pivotgridfield7 As New PivotGridField("Pob4", PivotArea.DataArea)
                With pivotgridfield7
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .FieldName = "Pob4"
                    .Caption = Varnombre
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .AreaIndex = nfila
                    .Visible = True
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(pivotgridfield7)
            End If
            If Varnombre = "T.Pob.4" Then
                Dim pivotgridfield8 As New PivotGridField("tasaPob4", PivotArea.DataArea)
                With pivotgridfield8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Integer
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundExpressionMode = FieldUnboundExpressionMode.DataSource
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Options.ShowUnboundExpressionMenu = True
                End With
                Grid.Fields.Add(pivotgridfield8)
            End If

            If Varnombre = "Pob.5" Then
                Dim pivotgridfield7 As New PivotGridField("Pob5", PivotArea.DataArea)
                With pivotgridfield7
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .FieldName = "Pob5"
                    .Caption = Varnombre
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .AreaIndex = nfila
                    .Visible = True
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(pivotgridfield7)
            End If
            If Varnombre = "T.Pob.5" Then
                Dim pivotgridfield8 As New PivotGridField("tasaPob5", PivotArea.DataArea)
                With pivotgridfield8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Integer
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundExpressionMode = FieldUnboundExpressionMode.DataSource
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .Options.ShowUnboundExpressionMenu = True
                End With
                Grid.Fields.Add(pivotgridfield8)
            End If
            If Varnombre = "Precio" Then
                ' Hidden helper: it is invisible, has no AreaIndex and sums facturax, so the price
                ' expression below has a field to find by that bound name.
                If aux_analisis = 0 Then
                    Dim pivotgridfield2 As New PivotGridField("facturax_XX", PivotArea.DataArea)
                    With pivotgridfield2
                        .Name = Guid.NewGuid.ToString
                        .CellFormat.FormatString = "#,0"
                        .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                        .FieldName = "facturax"
                        .Caption = "facturax_XX"
                        .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                        .Visible = False
                    End With
                    aux_analisis = 1
                    Grid.Fields.Add(pivotgridfield2)
                End If

                Dim PivotGridField5 As New PivotGridField("PR", PivotArea.DataArea)
                With PivotGridField5
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Decimal
                    ' The € sign in the format string is literal text placed after the grouped
                    ' whole number.
                    .CellFormat.FormatString = "#,0 €"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Average value per unit: the facturax sum divided by the mmes sum of the same
                    ' cell, or 0 when mmes is 0. With facturax 300000 and mmes 12 the cell shows
                    ' 25,000 €, with grouping that follows the culture. The mmes field must come
                    ' from an earlier entry.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("facturax").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField5)
            End If
            If Varnombre = "Ind.Precio" Then
                Dim PivotGridField5 As New PivotGridField("IP", PivotArea.DataArea)
                With PivotGridField5
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Decimal
                    .Caption = "Ind.Precio"
                    .AreaIndex = nfila
                    ' No expression and no format string are set and the summary type is Custom,
                    ' so this field's values are not computed in this method.
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                Grid.Fields.Add(PivotGridField5)
                ' Raises the module flag isCubeTotalRow. The share-difference field raises it too,
                ' and nothing here lowers it.
                isCubeTotalRow = True
            End If
            If Varnombre = "Valor €" Then
                If aux_analisis = 0 Then
                    Dim pivotgridfield2 As New PivotGridField("facturax_XX", PivotArea.DataArea)
                    With pivotgridfield2
                        .Name = Guid.NewGuid.ToString
                        .CellFormat.FormatString = "#,0.00"
                        .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                        .FieldName = "facturax"
                        .Caption = "facturax_XX"
                        .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                        .Visible = False
                    End With
                    aux_analisis = 1
                    Grid.Fields.Add(pivotgridfield2)
                End If
                ' The visible column binds facturax directly and shows its plain sum in whole
                ' units, while the hidden helper above keeps two decimals.
                Dim PivotGridField5 As New PivotGridField("facturax", PivotArea.DataArea)
                With PivotGridField5
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField5)
            End If
            If Varnombre = "Cilindrada" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("ccmes_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "cc"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "ccmes_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With
                ' The hidden cc sum must be in the collection before the expression text below is
                ' built, because pgrid.Fields.Item("cc") is resolved at that moment. The visible
                ' field with the same bound name is added only afterwards.
                Grid.Fields.Add(PivotGridField9c)
                Dim PivotGridField9 As New PivotGridField("cc", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Integer
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Average per unit: the cc sum over the mmes sum for the cell, or 0 when mmes
                    ' is 0; 18000 over 12 gives 1500. The Integer unbound type holds whole numbers
                    ' only.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("cc").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField9)
            End If
            If Varnombre = "Potencia" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("cvmes_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "cvx"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "cv_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With
                Grid.Fields.Add(PivotGridField9c)
                Dim PivotGridField9 As New PivotGridField("cvx", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Integer
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' The same average-per-unit pattern, over cvx. At this point the hidden helper
                    ' is the field bound to cvx that the lookup meets, since the visible cvx field
                    ' is added after it.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("cvx").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField9)
            End If
            If Varnombre = "Peso" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("pesomes_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "peso"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "peso_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With
                Grid.Fields.Add(PivotGridField9c)
                ' The visible field is bound to peso_XX, not peso, so the peso lookup below can
                ' only reach the hidden helper just added.
                Dim PivotGridField9 As New PivotGridField("peso_XX", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Integer
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Average weight per unit: the peso sum over the mmes sum, or 0 when mmes is
                    ' 0.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("peso").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField9)
            End If

            If Varnombre = "Promoción" Then 'invprmc
                ' Adds the hidden invprmc sum once per call, shared with Inv. Promocional, so the
                ' expression below has a field bound to invprmc.
                If cont_eq = 0 Then
                    Dim pivotgridfield5 As New PivotGridField("invprmc_XX", PivotArea.DataArea)
                    With pivotgridfield5
                        .Name = Guid.NewGuid.ToString
                        .CellFormat.FormatString = "#,0"
                        .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                        .FieldName = "invprmc"
                        .Caption = "invprmc_XX"
                        .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                        .Visible = False
                    End With
                    cont_eq = 1
                    Grid.Fields.Add(pivotgridfield5)
                End If
                Dim PivotGridField8 As New PivotGridField("PRDESC", PivotArea.DataArea)
                With PivotGridField8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Decimal
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Promotion amount per unit: the invprmc sum over the mmes sum, or 0 when mmes
                    ' is 0; invprmc 18000 over 12 units gives 1500.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("invprmc").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField8)
            End If
            If Varnombre = "Precio descuento" Then 'invprmc
                Dim PivotGridField8 As New PivotGridField("PRDESC", PivotArea.DataArea)
                With PivotGridField8
                    .Name = Guid.NewGuid.ToString
                    .UnboundType = UnboundColumnType.Decimal
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Reuses the bound name PRDESC and subtracts the Promoción field from the
                    ' Precio field. Both are looked up now, so Precio and Promoción must come
                    ' earlier in the list. Because this field is not yet in the collection, the
                    ' PRDESC lookup finds Promoción's field. With PR 25000 and PRDESC 1500 the
                    ' cell is 23500; no AreaIndex is set here, so its place is left to the grid.
                    .UnboundExpression = "[" & pgrid.Fields.Item("PR").ExpressionFieldName & "] - [" & pgrid.Fields.Item("PRDESC").ExpressionFieldName & "]"
                    .Caption = Varnombre

                End With
                Grid.Fields.Add(PivotGridField8)
            End If
            If Varnombre = "Inv. Promocional" Then
                ' The same guard as in Promoción; whichever of the two comes first sets the
                ' helper's format string.
                If cont_eq = 0 Then
                    Dim pivotgridfield5 As New PivotGridField("invprmc_XX", PivotArea.DataArea)
                    With pivotgridfield5
                        .Name = Guid.NewGuid.ToString
                        .CellFormat.FormatString = "#,0.00"
                        .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                        .FieldName = "invprmc"
                        .Caption = "invprmc_XX"
                        .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                        .Visible = False
                    End With
                    cont_eq = 1
                    Grid.Fields.Add(pivotgridfield5)
                End If
                ' The visible column sums invprmc directly, in whole units.
                Dim pivotgridfield4 As New PivotGridField("invprmc", PivotArea.DataArea)
                With pivotgridfield4
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(pivotgridfield4)
            End If
            If Varnombre = "Co2" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("emi_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "emi"
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "emi_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With
                ' The emi helper is added before the expression below looks it up by bound name.
                Grid.Fields.Add(PivotGridField9c)
                Dim PivotGridField9 As New PivotGridField("Co2", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Integer
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Average emission per unit: the emi sum over the mmes sum, or 0 when mmes is
                    ' 0; 1440 over 12 gives 120.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("emi").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField9)
            End If
            If Varnombre = "Consumo" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("TotalConsumo_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "TotalConsumo"
                    .CellFormat.FormatString = "#,0.00"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "TotalConsumo_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With
                Grid.Fields.Add(PivotGridField9c)
                Dim PivotGridField9 As New PivotGridField("consumo", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0.00"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Decimal
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' Average consumption per unit with two decimals: TotalConsumo 78 over 12
                    ' units gives 6.50, and 0 when mmes is 0.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,[" & pgrid.Fields.Item("TotalConsumo").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])"
                    .Caption = Varnombre
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField9)
            End If
            If Varnombre = "Gasto medio" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("pricex_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "pricex"
                    .CellFormat.FormatString = "#,0.00"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "pricex_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With
                Grid.Fields.Add(PivotGridField9c)
                Dim PivotGridField9 As New PivotGridField("gastomedio", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0.00"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .UnboundType = UnboundColumnType.Decimal
                    pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                    ' The pricex sum over the mmes sum, then divided by 100: pricex 120000 over 10
                    ' units gives 12000, shown as 120.00. The caption gains " /100km" to match.
                    .UnboundExpression = "Iif([" & pgrid.Fields.Item("mmes").ExpressionFieldName & "]==0,0,([" & pgrid.Fields.Item("pricex").ExpressionFieldName & "] / [" & pgrid.Fields.Item("mmes").ExpressionFieldName & "])/100)"
                    .Caption = Varnombre & " /100km"
                    .AreaIndex = nfila
                End With
                Grid.Fields.Add(PivotGridField9)
            End If
            If Varnombre = "Cl.IDAE" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("TotalEfi_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "TotalEfi"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "TotalEfi_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With

                ' The TotalEfi helper is summed and hidden and, unlike the other helpers, sets no
                ' format string.
                Grid.Fields.Add(PivotGridField9c)
                Dim PivotGridField9 As New PivotGridField("Cl.IDAE", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0.000"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    ' SummaryType Custom makes the grid raise CustomSummary for each cell of this
                    ' field, so the value shown with three decimals is whatever the frmInformesDev
                    ' handler subscribed below supplies.
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                End With
                AddHandler Pgrid.CustomSummary, AddressOf frmInformesDev.Pgrid_CustomSummaryEvent
                Grid.Fields.Add(PivotGridField9)
                ' SetStyleIDAE is applied only for Cl.IDAE; Coefic.IDAE builds the same pair of
                ' fields without it.
                SetStyleIDAE(PivotGridField9)
            End If
            If Varnombre = "Coefic.IDAE" Then
                'Declaramos
                Dim PivotGridField9c As New PivotGridField("TotalEfi_XX", PivotArea.DataArea)
                With PivotGridField9c
                    .Name = Guid.NewGuid.ToString
                    .FieldName = "TotalEfi"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = "TotalEfi_XX"
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Sum
                    .Visible = False
                End With

                Grid.Fields.Add(PivotGridField9c)
                ' The same hidden TotalEfi helper and custom-summary field as Cl.IDAE, under a
                ' different bound name and caption; a list holding both entries adds the helper
                ' twice.
                Dim PivotGridField9 As New PivotGridField("Coef.IDAE", PivotArea.DataArea)
                With PivotGridField9
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatString = "#,0.000"
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    .Caption = Varnombre
                    .AreaIndex = nfila
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                End With
                AddHandler pgrid.CustomSummary, AddressOf frmInformesDev.Pgrid_CustomSummaryEvent
                Grid.Fields.Add(PivotGridField9)
            End If
            'DIFERENCIA CUOTAS
            If z = 2 Then
                ' Added in the iteration of the second share entry, so it takes that entry's
                ' AreaIndex; with % / total,% aa / tot. it shares the position of the % aa / tot.
                ' column. No expression is set, the summary type is Custom, and two grid-wide
                ' frmInformesDev handlers, for display text and custom drawing, are subscribed
                ' with it.
                Dim PivotGridField10Dif As New PivotGridField("DfCuotas", PivotArea.DataArea)
                With PivotGridField10Dif
                    .Name = Guid.NewGuid.ToString
                    .CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    .Caption = "Dif. Cuotas"
                    .AreaIndex = nfila
                    .UnboundType = UnboundColumnType.Decimal
                    .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
                End With
                AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                AddHandler Pgrid.CustomDrawCell, AddressOf frmInformesDev.Pgrid_CustomDrawCell
                Grid.Fields.Add(PivotGridField10Dif)
                isCubeTotalRow = True
                ' Resetting z lets a later pair of share entries add another Dif. Cuotas field; a
                ' single unpaired share entry adds none.
                z = 0
            End If
            ' Checked after every entry. When is_Acumulado(True) holds, totals are hidden for any
            ' field captioned Año or Mes, matched by caption rather than by field name. Repeating
            ' it changes nothing already set, but it also reaches any field added since the
            ' previous entry.
            If is_Acumulado(True) Then
                For Each Field As PivotGridField In Pgrid.Fields
                    With Field
                        If Field.Caption = "Año" Or Field.Caption = "Mes" Then
                            .TotalsVisibility = PivotTotalsVisibility.None
                        End If
                    End With
                Next
            End If
            ' Advances for every entry, including names that matched no block and Precio
            ' descuento, which sets no AreaIndex.
            nfila = nfila + 1
        Next

    End Sub

End Module
