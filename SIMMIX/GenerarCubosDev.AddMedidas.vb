Imports SIMMIX
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.Data.PivotGrid
Imports MIBERO.Declaraciones

Namespace Global.SIMMIX
Partial Public Module GenerarCubosDev


#Region "Areas"
    ''' <summary>
    ''' Adds the data-area fields of the pivot grid Pgrid, one block per measure caption in the
    ''' selected list. Many measures add a hidden summed column first and then a visible unbound
    ''' field that divides that sum by the summed count in mmes. The visible field's expression is
    ''' built by looking up fields already in Pgrid, so each measure relies on the fields its
    ''' expression names being present when that entry is reached.
    ''' </summary>
    Private Sub AddMedidas(ByVal Matriz() As String, ByVal areaPivote As PivotArea)

        ' cont counts share columns, to decide when to add the share-difference column; area is
        ' the AreaIndex given to the next visible field.
        Dim cont As Integer, area As Integer

        'PROCESAMIENTO DE* MATRIZ *
        If Matriz.Length > 0 Then
            ' cont is reset here and again each time the difference column is added, so it only
            ' tracks share entries since the last such column.
            cont = 0
            ' AreaIndex starts at 1 and is raised once per list entry, so each column's position
            ' follows its entry's place in the list.
            area = 1

            ' Everything inside this block works on Pgrid, which is not passed in as a parameter.
            ' Fields it already holds stay in place, and each Add appends after them. The name
            ' lookups in the expressions below search the whole collection, so a field added
            ' before this method is called can also meet them. The totals loop at the end of each
            ' entry also reaches those earlier fields.
            With Pgrid
                ' Set to 1 once the hidden facturax sum exists, so picking both Precio and Valor €
                ' adds that hidden sum only once.
                Dim contImporte As Integer = 0
                ' Set to 1 once the hidden invprmc sum exists, so Promoción and Inv. Promocional
                ' share a single hidden sum.
                Dim contProm As Integer = 0

                ' Only the argument's length is checked above; the entries walked below come from
                ' VarCubo.VarCuboM with single quotes removed and split on commas. For example
                ' "'Matricul.','Ranking'" gives {"Matricul.", "Ranking"}. Split does not trim, so
                ' an entry with a space after the comma matches no caption.
                Matriz = Split(VarCubo.VarCuboM.Replace("'", ""), ",")

                ' Each entry is compared with every caption in turn. The captions are distinct, so
                ' an entry adds at most one measure, and an entry that matches none still moves
                ' area on by one.
                For Each aux1 As String In Matriz

                    ' The entry has to equal the caption exactly as written, dots included. This
                    ' is the only branch that adds a plain visible field bound to mmes. Every
                    ' average below divides by the field found under mmes, so a list that leaves
                    ' this entry out relies on some other field on that column already being in
                    ' the grid.
                    If aux1 = "Matricul." Then
                        ' The plain count field on column mmes. The ratio expressions further down
                        ' look up this field by the name mmes.
                        Dim pgMatMes As PivotGridField = New PivotGridField("mmes", PivotArea.DataArea)
                        ' Inside this inner With a leading dot means pgMatMes. Only after End With
                        ' does .Fields again mean Pgrid.Fields.
                        With pgMatMes
                            ' A fresh GUID string gives every field a distinct Name, even when two
                            ' entries bind the same column or one caption appears twice in the
                            ' list. The expression lookups in this method go by column name, not
                            ' by this Name.
                            .Name = Guid.NewGuid.ToString
                            ' #,0 groups thousands and drops decimals, so a count of 12345 shows
                            ' as 12.345 or 12,345 depending on the culture's group separator.
                            .CellFormat.FormatString = "#,0"
                            ' Custom tells the grid to apply the FormatString above to these cells
                            ' as a custom numeric pattern.
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            ' All fields added while one entry is handled get the same area value.
                            ' Because area only grows, fields from later entries always get larger
                            ' indexes than those from earlier ones.
                            .AreaIndex = area
                        End With
                        ' No SummaryType is set here, so the count uses the field's default
                        ' summary. The hidden numerators further down set Sum explicitly instead.
                        .Fields.Add(pgMatMes)

                    End If

                    ' All three captions show the same mmesa column; only the caption differs.
                    If aux1 = "Matr. aa." Or aux1 = "VO aa." Or aux1 = "Vtas. aa." Then

                        ' The % ^ aa. branch looks up a field bound to mmesa. One of these three
                        ' captions, or a share entry bound to mmesa, must come earlier in the list
                        ' for that lookup to find something.
                        Dim pgmmesa As PivotGridField = New PivotGridField("mmesa", PivotArea.DataArea)
                        With pgmmesa
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        ' The three captions all add a field on the same column. Picking more than
                        ' one of them shows the same summed values again under another caption.
                        .Fields.Add(pgmmesa)

                    End If

                    ' Both captions build the same field with the same expression; only the
                    ' caption shown differs.
                    If aux1 = "% ^ aa." Or aux1 = "% ^ aa. VO" Then

                        ' Change against the comparison column: (mmes / mmesa) - 1. With mmes 120
                        ' and mmesa 100 it shows 20,00%; with mmesa 0 it shows 0 instead of
                        ' dividing.
                        Dim pginc As PivotGridField = New PivotGridField("Inc", PivotArea.DataArea)
                        ' Inc is not a source column used anywhere else here. The UnboundType and
                        ' the expression set below are what give this field its values.
                        With pginc
                            .Name = Guid.NewGuid.ToString
                            ' The % in the pattern multiplies by 100 before showing, so a ratio of
                            ' 0,2 appears as 20,00% and -0,05 as -5,00%.
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            ' Decimal keeps the fractional ratio. An Integer type, as the physical
                            ' averages below use, would not keep a change such as 0,2.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            ' This option belongs to the whole grid, not to this field. Whichever
                            ' branch sets it last decides how every unbound expression in the grid
                            ' is evaluated. UseSummaryValues makes the expression work on the
                            ' summed cell values rather than on each source row.
                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                            ' Both mmes and mmesa must already be fields of Pgrid when this line
                            ' runs, because their ExpressionFieldName is read here.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,(([{1}] / [{2}])-1))", Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName)

                            ' The caption is the entry text unchanged, so the current-count and
                            ' comparison variants stay apart in the grid headers.
                            .Caption = aux1
                            .AreaIndex = area
                            ' The summary type is Custom, so the cell value depends on handlers
                            ' attached to the grid and not only on the expression.
                            .SummaryType = PivotSummaryType.Custom
                        End With

                        ' The field is added only after its expression is built, so the
                        ' Pgrid.Fields lookups made while building it never meet the field itself.
                        .Fields.Add(pginc)
                        ' SetStylePorc gets a field that is already in Pgrid, together with the
                        ' grid. It is the only styling call among the percentage branches, so the
                        ' share fields below keep only their CellFormat.
                        SetStylePorc(pginc, Pgrid)

                    End If

                    If aux1 = "% / total" Or aux1 = "% / total VO" Then
                        ' PMES here only creates a data-area field. Both Name and FieldName are
                        ' replaced on the next lines before anything reads them.
                        Dim pgmesOp As PivotGridField = New PivotGridField("PMES", PivotArea.DataArea)
                        ' The constructor argument is replaced: the field is bound to the count
                        ' column mmes. Only the display type turns the count into a share.
                        pgmesOp.Name = aux1
                        ' Binding to mmes makes this a share of the current count. The comparison
                        ' share branches further down bind to mmesa instead.
                        pgmesOp.FieldName = "mmes"
                        With pgmesOp
                            ' Two decimals with the percent sign, so a share of 1 out of 3 shows
                            ' as 33,33%.
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "Df1"
                            ' Shows each cell as a share of its column grand total. For example 30
                            ' of a column total of 200 shows 15,00%.
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                        End With
                        ' AddHandler does not check for an earlier subscription. Each pass through
                        ' a branch that attaches PGrid_CustomCellDisplayText adds one more, so
                        ' with two such entries the handler is called twice for every cell.
                        ' CustomCellDisplayText is a grid-wide event, so the handler also sees
                        ' cells of fields that never attached it.
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgmesOp)
                        ' Only the "% / total" and "% aa / tot." variants count here. Any two of
                        ' them reach 2, whether or not one is current and one is comparison.
                        cont = cont + 1
                    End If
                    ' Grand-total share of the current count. This branch leaves cont alone, so it
                    ' never helps trigger the Dif. Cuotas column.
                    If aux1 = "% / Gr. total" Or aux1 = "% / Gr. total VO" Then
                        Dim pgmesOp As PivotGridField = New PivotGridField("PGMES", PivotArea.DataArea)
                        pgmesOp.Name = aux1
                        ' Bound to the same mmes column as the column share above, so the two
                        ' fields divide the same count by different totals.
                        pgmesOp.FieldName = "mmes"
                        With pgmesOp
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "Df1"
                            ' Share of the grand total of the whole grid rather than of a column.
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfGrandTotal
                        End With

                        ' This branch attaches no display-text handler. Because that event covers
                        ' the whole grid, these cells still pass through the handler whenever
                        ' another entry has attached it.
                        .Fields.Add(pgmesOp)

                    End If

                    ' Row share of the current count. Like the grand-total branch, it does not
                    ' change cont.
                    If aux1 = "% / total H." Or aux1 = "% / total H. VO" Then
                        Dim pgmesOp As PivotGridField = New PivotGridField("PHMES", PivotArea.DataArea)
                        pgmesOp.Name = aux1
                        pgmesOp.FieldName = "mmes"
                        With pgmesOp
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "Df1"
                            ' Share of the row total. For example 30 in a row totalling 60 shows
                            ' 50,00%.
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow
                        End With

                        ' With the percent-of-row display, the cells of one row of this field add
                        ' up to 100% across its columns.
                        .Fields.Add(pgmesOp)

                    End If

                    ' This is the only comparison-period branch that counts toward cont. The
                    ' grand-total, row and subtotal variants on mmesa below do not.
                    If aux1 = "% aa / tot." Or aux1 = "% aa / tot. VO" Then

                        Dim pgpmesOp As PivotGridField = New PivotGridField("PMESA", PivotArea.DataArea)
                        pgpmesOp.Name = aux1
                        ' The same shares as above, computed on the comparison column mmesa.
                        pgpmesOp.FieldName = "mmesa"
                        With pgpmesOp
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "Df2"
                            ' This uses the same column-grand-total display as % / total, so each
                            ' column of either field adds up to 100% and the two can be read side
                            ' by side.
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                        End With
                        .Fields.Add(pgpmesOp)
                        ' The second share entry in a pair triggers the Dif. Cuotas column after
                        ' this entry is done.
                        cont = cont + 1

                    End If

                    ' Grand-total share of the comparison count. A cell of 40 in a grid whose
                    ' mmesa grand total is 800 shows 5,00%.
                    If aux1 = "% / Gr. total aa" Or aux1 = "% / Gr. total VO aa" Then
                        Dim pgpmesOp As PivotGridField = New PivotGridField("PGMESA", PivotArea.DataArea)
                        pgpmesOp.Name = aux1
                        pgpmesOp.FieldName = "mmesa"
                        With pgpmesOp
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "Df1"
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfGrandTotal
                        End With
                        .Fields.Add(pgpmesOp)

                    End If

                    ' Row share of the comparison count. A cell of 25 in a row whose mmesa total
                    ' is 100 shows 25,00%.
                    If aux1 = "% / total H. aa" Or aux1 = "% / total H. VO aa" Then
                        Dim pgpmesOp As PivotGridField = New PivotGridField("PHMESA", PivotArea.DataArea)
                        pgpmesOp.Name = aux1
                        pgpmesOp.FieldName = "mmesa"
                        With pgpmesOp
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "Df1"
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfRow
                        End With

                        .Fields.Add(pgpmesOp)

                    End If

                    ' Subtotal-level share of the current count. Here the Name is a GUID rather
                    ' than the caption, as in the plain count fields.
                    If aux1 = "% / subt." Or aux1 = "% / subt. VO" Then
                        Dim pgpmesOp As PivotGridField = New PivotGridField("PSMES", PivotArea.DataArea)
                        With pgpmesOp
                            .Name = Guid.NewGuid.ToString
                            ' FieldName replaces the constructor's PSMES before the field is
                            ' added, so PSMES is never used as a data column.
                            .FieldName = "mmes"
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            ' PercentOfColumn takes the share inside the column total at each
                            ' level, so subtotal groups each add up to 100%.
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                        End With
                        ' With PercentOfColumn, a row worth 12 inside a group subtotal of 48 shows
                        ' 25,00%. The column grand-total display would instead divide by the whole
                        ' column.
                        .Fields.Add(pgpmesOp)

                    End If
                    ' Index display on the current count. It adds no handler and leaves cont
                    ' alone.
                    If aux1 = "Ind.EQ." Then

                        Dim pgmesOp As PivotGridField = New PivotGridField("EQ", PivotArea.DataArea)
                        pgmesOp.Name = aux1
                        pgmesOp.FieldName = "mmes"
                        With pgmesOp
                            ' Two plain decimals rather than a percent pattern, because the index
                            ' is read around 1. A value of 2,00 is twice what the row and column
                            ' totals alone would predict for the cell, and 0,50 is half.
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .UnboundFieldName = "DfEq"
                            ' Index display: cell × grand total / (row total × column total). A
                            ' cell of 10 with grand total 1000, row total 100 and column total 50
                            ' gives 10 × 1000 / 5000 = 2,00.
                            .SummaryDisplayType = PivotSummaryDisplayType.Index
                        End With

                        .Fields.Add(pgmesOp)

                    End If

                    ' Comparison counterpart of % / subt.: the same PercentOfColumn display on
                    ' mmesa. It does not touch cont.
                    If aux1 = "% aa / subt." Or aux1 = "% aa / subt. VO" Then

                        Dim pgmesaOp As PivotGridField = New PivotGridField("PSMESA", PivotArea.DataArea)
                        With pgmesaOp
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "mmesa"
                            .CellFormat.FormatString = "#,0.00%"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            .SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                        End With
                        .Fields.Add(pgmesaOp)

                    End If
                    ' Rank on the current count. Tie handling and the numbering are left to the
                    ' grid's built-in rank display.
                    If aux1 = "Ranking" Then

                        Dim pgmesOp As PivotGridField = New PivotGridField("RM", PivotArea.DataArea)
                        With pgmesOp
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "mmes"
                            ' #,0 keeps the ranks whole: 1, 2, 3 and so on.
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            ' Rank within each column by count, with 1 for the largest value.
                            .SummaryDisplayType = PivotSummaryDisplayType.RankInColumnLargestToSmallest
                        End With
                        .Fields.Add(pgmesOp)

                    End If

                    ' Ranking and Rank both bind to mmes. Only Rank relies on the cell-value
                    ' handler, so the two columns need not show the same numbers.
                    If aux1 = "Rank" Then


                        ' Unlike Ranking, this field has no display type. The value shown comes
                        ' from the CustomCellValue handler attached below.
                        Dim pgmesOp As PivotGridField = New PivotGridField("RMnew", PivotArea.DataArea)
                        With pgmesOp
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "mmes"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            ' The caption is the literal Rank rather than aux1. The two are equal
                            ' whenever this branch runs.
                            .Caption = "Rank"
                            .AreaIndex = area
                        End With
                        ' CustomCellValue is a grid-wide event, so the handler is raised for every
                        ' data cell and not only this field's. Telling the fields apart is left to
                        ' the handler. Listing the entry twice subscribes it twice.
                        AddHandler Pgrid.CustomCellValue, AddressOf frmInformesDev.PGrid_CustomCellValue
                        .Fields.Add(pgmesOp)
                    End If

                    ' Comparison counterpart of Ranking: the same largest-first rank per column,
                    ' on mmesa.
                    If aux1 = "Rkg. aa." Then


                        Dim pgmesOp As PivotGridField = New PivotGridField("RMA", PivotArea.DataArea)
                        With pgmesOp
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "mmesa"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            ' Rank within each column by the comparison count mmesa, with 1 for
                            ' the largest value.
                            .SummaryDisplayType = PivotSummaryDisplayType.RankInColumnLargestToSmallest
                        End With
                        .Fields.Add(pgmesOp)

                    End If

                    ' Pob and Pob.1 to Pob.5 share one shape: a visible summed field bound to the
                    ' column of the same name, plus the shared display-text handler.
                    If aux1 = "Pob" Then

                        ' Bound directly to the column Pob and summed. The handler attached below
                        ' may change the text shown.
                        Dim pgEOp As PivotGridField = New PivotGridField("Pob", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            ' FieldName repeats the constructor's value, so the binding is on Pob
                            ' either way.
                            .FieldName = "Pob"
                            .Caption = aux1
                            ' Sum is explicit, so each cell shows the total of Pob over the source
                            ' rows under that cell.
                            .SummaryType = PivotSummaryType.Sum
                            .AreaIndex = area
                            ' Visible is set True explicitly here. The numerator fields of the
                            ' averages below are set False.
                            .Visible = True
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp)
                    End If
                    ' T.Pob and T.Pob.1 to T.Pob.5 each add one such unbound field, named tasaPob
                    ' plus the same suffix, with no formula of its own.
                    If aux1 = "T.Pob" Then

                        ' This Integer unbound field is given no expression here.
                        ' ShowUnboundExpressionMenu lets the user enter one from the field's menu,
                        ' and the column has no formula until then.
                        Dim PgTfyp As PivotGridField = New PivotGridField("tasaPob", PivotArea.DataArea)
                        With PgTfyp
                            .Name = Guid.NewGuid.ToString
                            ' Integer type, so whatever expression the user later enters keeps no
                            ' fraction in its result.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            ' Switches the grid-wide mode to Default unless an earlier entry set
                            ' UseSummaryValues. If a later entry sets UseSummaryValues, that
                            ' later setting applies to this field too.
                            If Pgrid.OptionsData.DataFieldUnboundExpressionMode <> DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues Then Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.Default
                            .Caption = aux1
                            .AreaIndex = area
                            .Options.ShowUnboundExpressionMenu = True
                        End With
                        ' No SummaryType is set here, unlike Pob, so the grid's default summary
                        ' applies to whatever the user's expression returns.
                        .Fields.Add(PgTfyp)

                    End If

                    ' Same shape as Pob, on the column Pob1.
                    If aux1 = "Pob.1" Then

                        Dim pgEOp As PivotGridField = New PivotGridField("Pob1", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .FieldName = "Pob1"
                            .Caption = aux1
                            .SummaryType = PivotSummaryType.Sum
                            .AreaIndex = area
                            .Visible = True
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp)
                    End If

                    ' Same shape as T.Pob; only the constructor name tasaPob1 differs.
                    If aux1 = "T.Pob.1" Then

                        Dim PgTfyp As PivotGridField = New PivotGridField("tasaPob1", PivotArea.DataArea)
                        With PgTfyp
                            .Name = Guid.NewGuid.ToString
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            If Pgrid.OptionsData.DataFieldUnboundExpressionMode <> DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues Then Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.Default
                            .Caption = aux1
                            .AreaIndex = area
                            .Options.ShowUnboundExpressionMenu = True
                        End With
                        .Fields.Add(PgTfyp)

                    End If

                    ' Same shape as Pob, on the column Pob2.
                    If aux1 = "Pob.2" Then

                        'Pob2
                        Dim pgEOp2 As PivotGridField = New PivotGridField("Pob2", PivotArea.DataArea)
                        With pgEOp2
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .FieldName = "Pob2"
                            .Caption = aux1
                            .SummaryType = PivotSummaryType.Sum
                            .AreaIndex = area
                            .Visible = True

                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp2)
                    End If
                    ' Same shape as T.Pob, under the name tasaPob2.
                    If aux1 = "T.Pob.2" Then

                        Dim PgTfyp As PivotGridField = New PivotGridField("tasaPob2", PivotArea.DataArea)
                        With PgTfyp
                            .Name = Guid.NewGuid.ToString
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            If Pgrid.OptionsData.DataFieldUnboundExpressionMode <> DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues Then Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.Default
                            .Caption = aux1
                            .AreaIndex = area
                            .Options.ShowUnboundExpressionMenu = True
                        End With
                        .Fields.Add(PgTfyp)

                    End If
                    ' Same shape as Pob, on the column Pob3.
                    If aux1 = "Pob.3" Then

                        Dim pgEOp3 As PivotGridField = New PivotGridField("Pob3", PivotArea.DataArea)
                        With pgEOp3
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .FieldName = "Pob3"
                            .Caption = aux1
                            .SummaryType = PivotSummaryType.Sum
                            .AreaIndex = area
                            .Visible = True
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp3)
                    End If

                    ' Same shape as T.Pob, under the name tasaPob3.
                    If aux1 = "T.Pob.3" Then

                        Dim PgTfyp As PivotGridField = New PivotGridField("tasaPob3", PivotArea.DataArea)
                        With PgTfyp
                            .Name = Guid.NewGuid.ToString
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            If Pgrid.OptionsData.DataFieldUnboundExpressionMode <> DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues Then Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.Default
                            .Caption = aux1
                            .AreaIndex = area
                            .Options.ShowUnboundExpressionMenu = True
                        End With
                        .Fields.Add(PgTfyp)

                    End If

                    ' Same shape as Pob, on the column Pob4.
                    If aux1 = "Pob.4" Then

                        'Pob4
                        Dim pgEOp4 As PivotGridField = New PivotGridField("Pob4", PivotArea.DataArea)
                        With pgEOp4
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .FieldName = "Pob4"
                            .Caption = aux1
                            .SummaryType = PivotSummaryType.Sum
                            .AreaIndex = area
                            .Visible = True
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp4)
                    End If
                    ' Same shape as T.Pob, under the name tasaPob4.
                    If aux1 = "T.Pob.4" Then

                        Dim PgTfyp As PivotGridField = New PivotGridField("tasaPob4", PivotArea.DataArea)
                        With PgTfyp
                            .Name = Guid.NewGuid.ToString
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            If Pgrid.OptionsData.DataFieldUnboundExpressionMode <> DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues Then Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.Default
                            .Caption = aux1
                            .AreaIndex = area
                            .Options.ShowUnboundExpressionMenu = True
                        End With
                        .Fields.Add(PgTfyp)

                    End If
                    ' Same shape as Pob, on the column Pob5.
                    If aux1 = "Pob.5" Then

                        Dim pgEOp5 As PivotGridField = New PivotGridField("Pob5", PivotArea.DataArea)
                        With pgEOp5
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .FieldName = "Pob5"
                            .Caption = aux1
                            .SummaryType = PivotSummaryType.Sum
                            .AreaIndex = area
                            .Visible = True
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp5)
                    End If

                    ' Same shape as T.Pob, under the name tasaPob5.
                    If aux1 = "T.Pob.5" Then

                        Dim PgTfyp As PivotGridField = New PivotGridField("tasaPob5", PivotArea.DataArea)
                        With PgTfyp
                            .Name = Guid.NewGuid.ToString
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            If Pgrid.OptionsData.DataFieldUnboundExpressionMode <> DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues Then Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.Default
                            .Caption = aux1
                            .AreaIndex = area
                            .Options.ShowUnboundExpressionMenu = True
                        End With
                        .Fields.Add(PgTfyp)

                    End If
                    ' This entry adds up to two fields: the hidden facturax sum, only on the first
                    ' money entry, then the visible PR average. PR's expression also needs a field
                    ' on mmes already in the grid.
                    If aux1 = "Precio" Then

                        ' The hidden facturax sum must exist before the PR expression below looks
                        ' it up by name.
                        If contImporte = 0 Then

                            ' Inside the With block the constructor name facturax_XX is replaced
                            ' by FieldName facturax. That is why the expression lookup under
                            ' facturax finds this hidden sum.
                            Dim pgMatmesXX As PivotGridField = New PivotGridField("facturax_XX", PivotArea.DataArea)
                            With pgMatmesXX
                                .Name = Guid.NewGuid.ToString
                                .CellFormat.FormatString = "#,0"
                                .CellFormat.FormatType = FormatType.Custom
                                .FieldName = "facturax"
                                .Caption = "facturax_XX"
                                .SummaryType = PivotSummaryType.Sum
                                ' Hidden, but still in Pgrid.Fields. The expression engine can
                                ' read its summed value even though no column is drawn for it.
                                .Visible = False
                            End With
                            ' The flag is set just before the Add. The two lines run back to back,
                            ' so either order leaves the flag and the grid in step.
                            contImporte = 1
                            .Fields.Add(pgMatmesXX)

                        End If

                        ' The PR field is also looked up by name from "Precio descuento", so that
                        ' entry needs Precio to come earlier in the list.
                        Dim pgEOp As PivotGridField = New PivotGridField("PR", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            ' The euro sign is a literal inside the pattern. A value of 20000
                            ' shows as 20.000 € or 20,000 € depending on the culture.
                            .CellFormat.FormatString = "#,0 €"
                            .CellFormat.FormatType = FormatType.Custom
                            ' The assignment is unconditional here, as in every ratio branch. The
                            ' T.Pob branches, by contrast, only fall back to Default when
                            ' UseSummaryValues is not already set.
                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' Average amount per count: facturax sum / mmes. For example 3 000 000
                            ' over 150 gives 20 000 €. When mmes is 0 it shows 0 instead of
                            ' dividing.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("facturax").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    ' This adds one visible field and sets isCubeTotalRow. It creates no hidden
                    ' sum and does not look up mmes.
                    If aux1 = "Ind.Precio" Then

                        ' This field has no expression or source column. Its value is left to the
                        ' Custom summary and to the display-text handler attached below.
                        Dim pgEOp As PivotGridField = New PivotGridField("IP", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            .Caption = "Ind.Precio"
                            .AreaIndex = area
                            .SummaryType = PivotSummaryType.Custom
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        .Fields.Add(pgEOp)
                        ' Set only by Ind.Precio and by the Dif. Cuotas column in this method. It
                        ' stays True for the rest of the build.
                        isCubeTotalRow = True

                    End If

                    ' Shows the summed facturax amount under the caption Valor €. On the first
                    ' money entry it also adds the same hidden facturax sum that Precio uses.
                    If aux1 = "Valor €" Then

                        ' The same once-only guard as in Precio, so the two entries never add two
                        ' hidden facturax sums.
                        If contImporte = 0 Then

                            Dim pgMatmesXX As PivotGridField = New PivotGridField("facturax_XX", PivotArea.DataArea)
                            With pgMatmesXX
                                .Name = Guid.NewGuid.ToString
                                ' This hidden copy uses #,0.00 where Precio's uses #,0. Whichever
                                ' entry comes first decides the pattern, and since the field is
                                ' hidden the pattern is never shown.
                                .CellFormat.FormatString = "#,0.00"
                                .CellFormat.FormatType = FormatType.Custom
                                .FieldName = "facturax"
                                .Caption = "facturax_XX"
                                .SummaryType = PivotSummaryType.Sum
                                .Visible = False
                            End With
                            contImporte = 1
                            .Fields.Add(pgMatmesXX)

                        End If

                        ' Bound directly to facturax, so the summed amount is shown without
                        ' dividing by the count.
                        Dim pgEOp As PivotGridField = New PivotGridField("facturax", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            ' #,0 rounds the shown sum to a whole number, so 1234,56 appears as
                            ' 1.235 in a culture that groups with a dot.
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        ' No SummaryType is set on this visible field, while the hidden copy
                        ' states Sum explicitly.
                        .Fields.Add(pgEOp)

                    End If

                    ' Adds a hidden numerator and then a visible average. There is no once-only
                    ' flag here, so listing the entry twice adds two hidden ccx sums.
                    If aux1 = "Cilindrada" Then

                        ' Hidden sum of ccx that serves as the numerator. It is added before the
                        ' visible field so that the lookup below finds it.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("ccmes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            ' FieldName ccx replaces the constructor name ccmes_XX. This is what
                            ' lets the lookup under ccx below reach this hidden field.
                            .FieldName = "ccx"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "cc_XX"
                            ' Sum, not Average. With summary values, the cell's total ccx divided
                            ' by its total count gives the mean over the rows under the cell. An
                            ' averaged numerator would be divided by the count a second time.
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        ' The visible field is built under the same name ccx but is added only
                        ' after its expression is built, so Pgrid.Fields("ccx") on the next lines
                        ' still refers to the hidden sum.
                        Dim pgEOp As PivotGridField = New PivotGridField("ccx", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            ' #,0 suits the Integer result, so the average shows as a whole number
                            ' with grouped thousands, e.g. 1.598.
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            ' UnboundType Integer stores the quotient as a whole number, so the
                            ' fractional part of the average is not kept.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' Average per count: ccx sum / mmes. For example 4500 over 3 gives
                            ' 1500. When mmes is 0 it shows 0.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("ccx").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    If aux1 = "Potencia" Then

                        ' Same pattern as Cilindrada: a hidden cvx sum, then cvx / mmes as a whole
                        ' number.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("cvmes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            ' Summed over the same source rows as the mmes count it is divided by,
                            ' so numerator and denominator always cover the same cell.
                            .FieldName = "cvx"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "cv_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("cvx", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' {0} and {2} both take the expression name of the mmes field and {1}
                            ' that of the hidden cvx sum, so the text becomes a guarded division.
                            ' With a cvx sum of 1100 over 10 counts the cell shows 110.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("cvx").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "Potencia KW" Then

                        ' Same pattern on cvKWx.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("cvKWmes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            ' cvKWx is summed the same way as cvx. Potencia and Potencia KW can
                            ' both be listed, and each adds its own hidden and visible pair.
                            .FieldName = "cvKWx"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "cvKW_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("cvKWx", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' The same guarded division with cvKWx as the numerator: 750 over 10
                            ' counts gives 75, and an mmes sum of 0 shows 0.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("cvKWx").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    If aux1 = "Peso" Then

                        ' Same pattern on peso. The visible field is named peso_XX, so the lookup
                        ' of "peso" finds the hidden sum.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("pesomes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "peso"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "peso_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("peso_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A peso sum of 6150 over 5 counts gives 1230. Because the result is
                            ' Integer, a sum of 6151 over 5 also shows a whole number.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("peso").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "Batalla" Then

                        ' Same pattern on batalla.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("batallames_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "batalla"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "batalla_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("batalla_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A batalla sum of 13500 over 5 counts shows 2.700, and an mmes sum of
                            ' 0 shows 0.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("batalla").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "PMA" Then

                        ' Same pattern on pma.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("pmames_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "pma"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "pma_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("pma_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A pma sum of 9000 over 6 counts gives 1500.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("pma").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "Altura" Then

                        ' Same pattern on altura.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("alturames_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "altura"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "altura_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("altura_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' An altura sum of 4470 over 3 counts gives 1490.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("altura").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "Longitud" Then

                        ' Same pattern on longitud.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("longitudmes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "longitud"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "longitud_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("longitud_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A longitud sum of 13200 over 3 counts gives 4400.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("longitud").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "Anchura" Then

                        ' Same pattern on anchura.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("anchurames_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "anchura"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "anchura_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("anchura_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' An anchura sum of 5400 over 3 counts gives 1800.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("anchura").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If
                    If aux1 = "Autonomía Elect." Then

                        ' Same pattern on autonomia.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("autonomia_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "autonomia"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "autonomia_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("autonomia_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' An autonomia sum of 1200 over 3 counts gives 400, and an mmes sum of
                            ' 0 shows 0 instead of dividing.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("autonomia").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    ' This adds the hidden estrellasNCAP sum first, then an average kept as a
                    ' Decimal with two decimals, unlike the whole-number physical averages above.
                    If aux1 = "Estrellas NCAP" Then

                        Dim pgMatmesXX As PivotGridField = New PivotGridField("estrellasNCAP_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "estrellasNCAP"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "estrellasNCAP_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        ' The visible field is constructed under estrellasNCAP_XX, the same text
                        ' the hidden one was constructed with. The hidden one's FieldName was then
                        ' changed to estrellasNCAP, so the lookup below finds it and not this
                        ' field.
                        Dim pgEOp As PivotGridField = New PivotGridField("estrellasNCAP_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            ' Decimal, not Integer, so an average such as 13 stars over 3 counts
                            ' shows as 4,33.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("estrellasNCAP").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    ' Adds the hidden invprmc sum only on the first promotion entry, then the
                    ' visible PRDESC average.
                    If aux1 = "Promoción" Then

                        ' The hidden invprmc sum must exist before the expression below looks it
                        ' up.
                        If contProm = 0 Then

                            Dim pgMatmesXX As PivotGridField = New PivotGridField("invprmc_XX", PivotArea.DataArea)
                            With pgMatmesXX
                                .Name = Guid.NewGuid.ToString
                                .CellFormat.FormatString = "#,0"
                                .CellFormat.FormatType = FormatType.Custom
                                .FieldName = "invprmc"
                                .Caption = "invprmc_XX"
                                .SummaryType = PivotSummaryType.Sum
                                .Visible = False
                            End With
                            contProm = 1
                            .Fields.Add(pgMatmesXX)

                        End If

                        ' Per-count promotion amount: invprmc sum / mmes. For example 45 000 over
                        ' 30 gives 1500. The name PRDESC is what "Precio descuento" looks up.
                        Dim pgEOp As PivotGridField = New PivotGridField("PRDESC", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            ' A Decimal average with no CellFormat set in this branch, so the
                            ' grid's own number formatting applies to it.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("invprmc").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        ' From this point PRDESC is in Pgrid. The Precio descuento branch reads it
                        ' and then adds a second field constructed under the same name.
                        .Fields.Add(pgEOp)

                    End If

                    If aux1 = "Precio descuento" Then

                        ' Needs both PR (from Precio) and PRDESC (from Promoción) to be in Pgrid
                        ' already. The new field is added only after the lookup, so PRDESC here
                        ' resolves to the Promoción field.
                        Dim pgEOp As PivotGridField = New PivotGridField("PRDESC", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            ' Decimal keeps the difference of the two averages exact, e.g.
                            ' 20000,50 − 1500,25 = 18500,25.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' Average price less average promotion. For example 20 000 − 1500
                            ' gives 18 500.
                            .UnboundExpression = String.Format("[{0}] - [{1}]", Pgrid.Fields("PR").ExpressionFieldName, Pgrid.Fields("PRDESC").ExpressionFieldName)
                            .Caption = aux1
                        End With

                        .Fields.Add(pgEOp)

                    End If

                    ' Shows the summed invprmc amount directly. On the first promotion entry it
                    ' also adds the hidden sum that Promoción uses.
                    If aux1 = "Inv. Promocional" Then

                        If contProm = 0 Then

                            Dim pgMatmesXX As PivotGridField = New PivotGridField("invprmc_XX", PivotArea.DataArea)
                            With pgMatmesXX
                                .Name = Guid.NewGuid.ToString
                                ' #,0.00 here against #,0 in Promoción. The first promotion entry
                                ' in the list decides the pattern, and since the field is hidden
                                ' it is never shown.
                                .CellFormat.FormatString = "#,0.00"
                                .CellFormat.FormatType = FormatType.Custom
                                .FieldName = "invprmc"
                                .Caption = "invprmc_XX"
                                .SummaryType = PivotSummaryType.Sum
                                .Visible = False
                            End With
                            contProm = 1
                            .Fields.Add(pgMatmesXX)

                        End If

                        ' Bound directly to invprmc, so the summed promotion amount is shown as it
                        ' is.
                        Dim pgEOp As PivotGridField = New PivotGridField("invprmc", PivotArea.DataArea)

                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            ' #,0 drops the decimals of the shown sum, so 1500,40 appears as
                            ' 1.500.
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    If aux1 = "Co2" Then

                        ' Same average pattern on emi, shown as a whole number.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("emi_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "emi"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "emi_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        ' Constructed as Co2, which is neither the source column emi nor the
                        ' hidden field's name, so the lookup of emi below reaches only the hidden
                        ' sum.
                        Dim pgEOp As PivotGridField = New PivotGridField("Co2", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A summed emi of 360 over 3 counts gives 120, and an mmes sum of 0
                            ' shows 0.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("emi").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    If aux1 = "Co2 WLTP" Then

                        ' Same average pattern on emiWLTP.
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("emiWLTP_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "emiWLTP"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "emiWLTP_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        ' Constructed as Co2WLTP, distinct from the source column emiWLTP, so the
                        ' lookup below reaches only the hidden sum.
                        Dim pgEOp As PivotGridField = New PivotGridField("Co2WLTP", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' The space after the comma inside Iif does not change the expression.
                            ' It is the same guarded division as Co2, e.g. 405 over 3 counts gives
                            ' 135.
                            .UnboundExpression = String.Format("Iif([{0}]==0, 0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("emiWLTP").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    ' Adds a hidden TotalConsumo sum and a visible two-decimal average of it per
                    ' count.
                    If aux1 = "Consumo" Then

                        'Total Consumo
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("TotalConsumo_XX", PivotArea.DataArea)
                        ' Hidden TotalConsumo sum used as the numerator of the average below.
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "TotalConsumo"
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "TotalConsumo_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'Consumo
                        Dim pgEOp As PivotGridField = New PivotGridField("consumo", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            ' Decimal rather than Integer, so an average such as 6,25 keeps its
                            ' fraction, where the physical measures above drop it.
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' Decimal average: TotalConsumo / mmes. For example 62,5 over 10 gives
                            ' 6,25.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("TotalConsumo").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area

                        End With
                        .Fields.Add(pgEOp)

                    End If
                    ' Electric counterpart of Consumo. Both entries can be chosen together, since
                    ' they bind different columns and construct different names.
                    If aux1 = "Consumo Elect." Then

                        'Total Consumo
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("TotalConsumoElect_XX", PivotArea.DataArea)
                        ' Same as Consumo, on TotalConsumoElect.
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "TotalConsumoElect"
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "TotalConsumoElect_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'Consumo
                        Dim pgEOp As PivotGridField = New PivotGridField("consumoElect", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A TotalConsumoElect sum of 155 over 10 counts gives 15,50.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("TotalConsumoElect").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area

                        End With
                        .Fields.Add(pgEOp)

                    End If

                    ' Adds a hidden pricex sum and a visible average scaled down by 100. Its
                    ' caption gets a suffix, so the header differs from the list entry.
                    If aux1 = "Gasto medio" Then
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("pricex_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "pricex"
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "pricex_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'pricex
                        Dim pgEOp As PivotGridField = New PivotGridField("gastomedio", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' The average is divided by a further 100. For example a pricex sum of
                            ' 50 000 over 10 counts gives 5000 / 100 = 50,00, and the caption gets
                            ' " /100km".
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,([{1}] / [{2}])/100)", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("pricex").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            ' + joins the two Strings, so the header reads exactly Gasto medio
                            ' /100km.
                            .Caption = aux1 + " /100km"
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)
                    End If

                    ' Same shape as Gasto medio, on priceElectx.
                    If aux1 = "Gasto medio Elect." Then
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("priceElectx_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "priceElectx"
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "priceElectx_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'pricex
                        Dim pgEOp As PivotGridField = New PivotGridField("gastomedioElect", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' Same as Gasto medio, on priceElectx.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,([{1}] / [{2}])/100)", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("priceElectx").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            ' The header becomes Gasto medio Elect. /100km.
                            .Caption = aux1 + " /100km"
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)
                    End If

                    ' Adds a hidden TotalEfi sum and a visible field whose value comes from a
                    ' Custom summary, then passes it to SetStyleIDAE.
                    If aux1 = "Cl.IDAE" Then

                        'TotalEfi
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("TotalEfi_XX", PivotArea.DataArea)
                        ' Hidden TotalEfi sum. This entry and Coefic.IDAE each add their own copy;
                        ' no flag like contProm is shared between them.
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "TotalEfi"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "TotalEfi_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'ClIDAE
                        Dim pgEOp As PivotGridField = New PivotGridField("Cl.IDAE", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            ' Three decimals, so a value of 0,8765 shows as 0,877.
                            .CellFormat.FormatString = "#,0.000"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            ' This field has no expression; its value comes from the CustomSummary
                            ' handler attached below.
                            .SummaryType = PivotSummaryType.Custom
                        End With
                        'SEG?N FUNCI?N
                        AddHandler Pgrid.CustomSummary, AddressOf frmInformesDev.Pgrid_CustomSummaryEvent
                        ' The field is added after its handler is attached. CustomSummary is
                        ' raised for every field whose SummaryType is Custom, so while it is
                        ' attached the handler also receives Inc, Ind.Precio and Dif. Cuotas.
                        .Fields.Add(pgEOp)
                        ' SetStyleIDAE is given only the field, where SetStylePorc above also got
                        ' the grid. It runs once the field is in Pgrid.
                        SetStyleIDAE(pgEOp)

                    End If

                    ' Builds the same pair as Cl.IDAE, a hidden TotalEfi sum and a Custom-summary
                    ' field constructed as Coef.IDAE. Listing both entries attaches the
                    ' CustomSummary handler twice.
                    If aux1 = "Coefic.IDAE" Then

                        'TotalEfi
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("TotalEfi_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            .FieldName = "TotalEfi"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "TotalEfi_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'Coef.IDAE
                        Dim pgEOp As PivotGridField = New PivotGridField("Coef.IDAE", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.000"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = aux1
                            .AreaIndex = area
                            ' Same Custom summary as Cl.IDAE, shown with three decimals but
                            ' without SetStyleIDAE.
                            .SummaryType = PivotSummaryType.Custom
                        End With
                        'SEG?N FUNCI?N
                        AddHandler Pgrid.CustomSummary, AddressOf frmInformesDev.Pgrid_CustomSummaryEvent
                        .Fields.Add(pgEOp)
                    End If

                    If aux1 = "Capacidad batería" Then

                        'Capacidad batería
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("capbatmes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            ' Hidden Battery_Capacity sum; the visible field below divides it by
                            ' mmes.
                            .FieldName = "Battery_Capacity"
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "capbat_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'capacidad por mes
                        Dim pgEOp As PivotGridField = New PivotGridField("capbat_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A Battery_Capacity sum of 505 over 10 counts shows 50,50, and an
                            ' mmes sum of 0 shows 0.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("Battery_Capacity").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)

                    End If

                    If aux1 = "Tiempo de carga" Then

                        'Tiempo carga
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("Tiempocargames_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            ' Hidden Battery_Loadtime sum; the visible field below divides it by
                            ' mmes.
                            .FieldName = "Battery_Loadtime"
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "Tiempocarga_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        'Tiempo carga
                        Dim pgEOp As PivotGridField = New PivotGridField("Tiempocarga_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A Battery_Loadtime sum of 82,5 over 11 counts shows 7,50.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("Battery_Loadtime").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)
                    End If

                    If aux1 = "KW motor eléctrico" Then

                        'KW_2nd
                        Dim pgMatmesXX As PivotGridField = New PivotGridField("KWmotelectmes_XX", PivotArea.DataArea)
                        With pgMatmesXX
                            .Name = Guid.NewGuid.ToString
                            ' Hidden KW_2nd sum; the visible field below divides it by mmes as an
                            ' Integer quotient.
                            .FieldName = "KW_2nd"
                            .CellFormat.FormatString = "#,0"
                            .CellFormat.FormatType = FormatType.Custom
                            .Caption = "KWmotelect_XX"
                            .SummaryType = PivotSummaryType.Sum
                            .Visible = False
                        End With
                        .Fields.Add(pgMatmesXX)

                        Dim pgEOp As PivotGridField = New PivotGridField("KWmotelect_XX", PivotArea.DataArea)
                        With pgEOp
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatString = "#,0.00"
                            .CellFormat.FormatType = FormatType.Custom
                            .UnboundType = DevExpress.Data.UnboundColumnType.Integer

                            Pgrid.OptionsData.DataFieldUnboundExpressionMode = DevExpress.XtraPivotGrid.DataFieldUnboundExpressionMode.UseSummaryValues
                            ' A KW_2nd sum of 1150 over 10 counts gives 115.
                            .UnboundExpression = String.Format("Iif([{0}]==0,0,[{1}] / [{2}])", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("KW_2nd").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName)
                            .Caption = aux1
                            .AreaIndex = area
                        End With
                        .Fields.Add(pgEOp)
                    End If

                    ' Runs after every entry, so Dif. Cuotas lands at the AreaIndex of the entry
                    ' that completed the pair.
                    If cont = 2 Then
                        ' Decimal field with a Custom summary and no expression. Its text and
                        ' drawing come from the two handlers attached below.
                        Dim pggr1 As PivotGridField = New PivotGridField("DfCuotas", PivotArea.DataArea)
                        With pggr1
                            .Name = Guid.NewGuid.ToString
                            .CellFormat.FormatType = FormatType.Numeric
                            .Caption = "Dif. Cuotas"
                            ' With % / total at list position 2 and % aa / tot. at position 3,
                            ' cont reaches 2 after the third entry. Both that entry's share field
                            ' and Dif. Cuotas then get AreaIndex 3.
                            .AreaIndex = area
                            .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                            .SummaryType = PivotSummaryType.Custom
                        End With
                        AddHandler Pgrid.CustomCellDisplayText, AddressOf frmInformesDev.PGrid_CustomCellDisplayText
                        ' This is the only place in this method that attaches CustomDrawCell, so
                        ' custom cell drawing starts only once a pair of share entries has been
                        ' seen.
                        AddHandler Pgrid.CustomDrawCell, AddressOf frmInformesDev.Pgrid_CustomDrawCell
                        .Fields.Add(pggr1)
                        isCubeTotalRow = True
                        ' Back to 0, so a further two share entries add another difference column.
                        cont = 0
                    End If

                    ' Runs after every entry and covers every field in Pgrid, including those
                    ' added before this method. Setting TotalsVisibility to None again leaves the
                    ' same result.
                    If Funciones.is_Acumulado(True) Or Funciones.is_AcumuladoJapones(True) Then
                        ' Walks every field of Pgrid, hidden numerators and earlier fields
                        ' included, and looks only at captions.
                        For Each f As PivotGridField In Pgrid.Fields
                            With f
                                ' The caption must match exactly. A field captioned Año or Mes
                                ' loses its totals, while a caption with extra text, such as Mes
                                ' 2, keeps them.
                                If f.Caption = "Año" Or f.Caption = "Mes" Then
                                    .TotalsVisibility = PivotTotalsVisibility.None
                                End If
                            End With
                        Next
                    End If

                    ' Raised for every entry, matched or not, so the positions follow the list
                    ' order.
                    area = area + 1

                Next 'FIN MATRIZ

            End With
        End If

    End Sub

#End Region
End Module
End Namespace
