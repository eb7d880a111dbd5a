' Defines the data-area measures of the shared pivot grid Pgrid for three report layouts: a
' summary of sales against the prior year, a registrations layout with a projection to period end,
' and a detailed sales layout. Each routine builds PivotGridField objects, sets their format,
' caption and order, and appends them to Pgrid.Fields. Calculated measures are unbound expressions
' that name other fields through Pgrid.Fields(...).ExpressionFieldName and are evaluated on
' summary values, so the referenced fields must already be in the collection. A non-empty
' agrTerritorio adds share-of-total columns, and the projection draws on the day counts diasFaltan
' and diasTranscurridos.
Imports System.Drawing
Imports System.Drawing.Printing
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports Nevron.Presentation.WordProcessing
Imports ZENVORIO.Parque_AC_CO
Imports ZENVORIO.Funciones.NumLet
Imports ZENVORIO.GenerarCubosDev

Partial Public Module GenerarCubosDev

#Region "Formato Cubos"

    ''' <summary>
    ''' Adds the summary layout: current sales, a hidden prior-year volume, their difference and
    ''' growth rate, plus two share columns when agrTerritorio is set. Every field gets a new GUID
    ''' as Name, so Names stay distinct even when several fields bind the same source column.
    ''' </summary>
    Private Sub AddMedidasCuboResumido()


        Dim k, i As Integer

        k = 0
        i = 1

        'Construir cubo

        With Pgrid

            ' Plain sum of the mmes column. Later expressions look it up by this field name, so it
            ' has to be added before them.
            Dim Ppmes As New PivotGridField("mmes", PivotArea.DataArea)

            With Ppmes
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "Vtas."
                .AreaIndex = 0
            End With
            .Fields.Add(Ppmes)

            ' Hidden rather than left out, because Inc and Inc % read its summary through the
            ' expression engine.
            Dim Ppmesa As New PivotGridField("mmesa", PivotArea.DataArea)

            With Ppmesa
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "Volumen aa."
                .AreaIndex = 1
                .Visible = False
            End With
            .Fields.Add(Ppmesa)

            Dim pinc As New PivotGridField("Inc", PivotArea.DataArea)

            With pinc
                .Name = System.Guid.NewGuid.ToString
                .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                ' With summary values, the expression runs on each cell's aggregated mmes and
                ' mmesa rather than row by row, so the difference is taken between the cell
                ' totals.
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' Absolute change against the prior year, e.g. 120 this period and 100 before
                ' gives 20.
                .UnboundExpression = "[" & Pgrid.Fields("mmes").ExpressionFieldName & "] - [" & Pgrid.Fields("mmesa").ExpressionFieldName & "]"
                .Caption = "Inc. Vtas."
                .AreaIndex = 2
            End With
            .Fields.Add(pinc)


            Dim pincP As New PivotGridField("Inc %", PivotArea.DataArea)

            With pincP
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' Growth rate shown as a percentage: 120 against 100 gives 120/100 - 1 = 0.2,
                ' shown as 20.00%. A prior-year total of 0 yields 0 instead of a division by zero.
                .UnboundExpression = "Iif([" & Pgrid.Fields("mmesa").ExpressionFieldName & "]==0,0,(([" & Pgrid.Fields("mmes").ExpressionFieldName & "] / [" & Pgrid.Fields("mmesa").ExpressionFieldName & "])-1))"
                .Caption = "Inc %"
                .AreaIndex = 4
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            .Fields.Add(pincP)

            SetStylePorc(pincP, Pgrid)

            ' The two share columns exist only when a territory grouping is set.
            If agrTerritorio <> "" Then
                Dim PpmesP As New PivotGridField("PMES", PivotArea.DataArea)

                With PpmesP
                    .Name = System.Guid.NewGuid.ToString
                    ' The constructor's name is replaced by mmes, so this field sums the same
                    ' column as Vtas. and differs only in how the value is displayed.
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = FormatType.Custom
                    .Caption = "% / total"
                    .AreaIndex = 5
                    .UnboundFieldName = "Df1"
                    ' Each cell is shown as its share of the column's grand total, e.g. 30 out of
                    ' a grand total of 150 shows 20.00%.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
                End With
                .Fields.Add(PpmesP)

                k += 1

                Dim PpmesPP As New PivotGridField("PSMES", PivotArea.DataArea)

                With PpmesPP
                    .Name = System.Guid.NewGuid.ToString
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = FormatType.Custom
                    .Caption = "% / subt."
                    .AreaIndex = 6
                    ' Percent of column relates each cell to its enclosing subtotal rather than to
                    ' the grand total.
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                End With
                .Fields.Add(PpmesPP)
            End If
            i += 1
        End With

    End Sub



    ''' <summary>
    ''' Adds the registrations layout: current and prior-year totals, a normalised prior-year base,
    ''' growth against that base, a projection to period end, the over/under against the prior year,
    ''' and share columns for the projection and the prior-year total.
    ''' </summary>
    Private Sub AddMedidasCuboIncremento()

        'Construir cubo

        With Pgrid

            Dim Pmmes As New PivotGridField("mmes", PivotArea.DataArea)

            With Pmmes
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "Matricul."
                .AreaIndex = 0
            End With
            .Fields.Add(Pmmes)

            Dim Pmmesa As New PivotGridField("mmesa", PivotArea.DataArea)

            With Pmmesa
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "Total aa."
                .AreaIndex = 4
            End With
            .Fields.Add(Pmmesa)

            ' Share of the current registrations in the column's grand total, bound to the same
            ' mmes column as Matricul.
            Dim ppmesP As New PivotGridField("PMES", PivotArea.DataArea)

            With ppmesP
                .Name = System.Guid.NewGuid.ToString
                .FieldName = "mmes"
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "% / total"
                .AreaIndex = 1
                .UnboundFieldName = "Df1"
                .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
            End With
            .Fields.Add(ppmesP)


            ' Hidden base for the growth and projection formulas, which reference it by name.
            Dim Pmatraa As New PivotGridField("matraa", PivotArea.DataArea)

            With Pmatraa
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "Aa. Norm."
                .AreaIndex = 20
                .Visible = False
            End With
            .Fields.Add(Pmatraa)

            Dim Paa As New PivotGridField("AA", PivotArea.DataArea)

            With Paa
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' Growth against the normalised base: 60 registrations against a base of 50 gives
                ' 0.2, shown as 20.00%. A base of 0 yields 0.
                .UnboundExpression = "Iif([" & Pgrid.Fields("matraa").ExpressionFieldName & "]==0,0,(([" & Pgrid.Fields("mmes").ExpressionFieldName & "] / [" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1))"
                .Caption = "% ^aa.N"
                .AreaIndex = 2
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            .Fields.Add(Paa)

            SetStylePorc(Paa, Pgrid)

            ' Ratio of the whole period to the days elapsed, used to extrapolate the current
            ' figure linearly, e.g. 10 days elapsed and 20 remaining gives 30/10 = 3.
            ' diasTranscurridos must be nonzero, since Double division by 0 produces a non-finite
            ' value.
            Dim Prd As Double = (diasFaltan + diasTranscurridos) / diasTranscurridos


            Dim PProyi As New PivotGridField("PROYAA", PivotArea.DataArea)

            With PProyi
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' The factor is inlined as text, and any decimal comma from the current culture is
                ' turned into a point so the expression reads it as a number (1,5 becomes 1.5).
                ' With a base of 0 the result is mmes*Prd. Otherwise mmesa*(1 + (mmes/matraa - 1))
                ' is used when it is at least mmes, else mmes*Prd. Example: mmes 60, matraa 50,
                ' mmesa 200 gives 200*1.2 = 240, which is at least 60, so 240.
                .UnboundExpression = "Iif([" & Pgrid.Fields("matraa").ExpressionFieldName & "]==0,[" & Pgrid.Fields("mmes").ExpressionFieldName & "]*" & Prd.ToString.Replace(",", ".") & "," &
                                                                                                                                      "Iif([" & Pgrid.Fields("mmesa").ExpressionFieldName & "]*(1+(((([" & Pgrid.Fields("mmes").ExpressionFieldName & "]/[" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1)*100)/100))>=[" & Pgrid.Fields("mmes").ExpressionFieldName & "],[" & Pgrid.Fields("mmesa").ExpressionFieldName & "]*(1+(((([" & Pgrid.Fields("mmes").ExpressionFieldName & "]/[" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1)*100)/100))," &
                                                                                                                                      "[" & Pgrid.Fields("mmes").ExpressionFieldName & "]*" & Prd.ToString.Replace(",", ".") & "))"
                .Caption = "Proyección"
                .AreaIndex = 3
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            .Fields.Add(PProyi)


            Dim PPOU As New PivotGridField("POU", PivotArea.DataArea)

            With PPOU
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' Repeats the three branches of the projection and subtracts mmesa from each, so
                ' the example above gives 240 - 200 = 40. A projection below the prior-year total
                ' comes out negative.
                .UnboundExpression = "Iif([" & Pgrid.Fields("matraa").ExpressionFieldName & "]==0,([" & Pgrid.Fields("mmes").ExpressionFieldName & "]*" & Prd.ToString.Replace(",", ".") & ") - [" & Pgrid.Fields("mmesa").ExpressionFieldName & "]," &
                                                                                                                                    "Iif([" & Pgrid.Fields("mmesa").ExpressionFieldName & "]*(1+(((([" & Pgrid.Fields("mmes").ExpressionFieldName & "]/[" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1)*100)/100))>=[" & Pgrid.Fields("mmes").ExpressionFieldName & "],([" & Pgrid.Fields("mmesa").ExpressionFieldName & "]*(1+(((([" & Pgrid.Fields("mmes").ExpressionFieldName & "]/[" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1)*100)/100)))- [" & Pgrid.Fields("mmesa").ExpressionFieldName & "],([" & Pgrid.Fields("mmes").ExpressionFieldName & "]*" & Prd.ToString.Replace(",", ".") & ")- [" & Pgrid.Fields("mmesa").ExpressionFieldName & "]))"
                .Caption = "O / (U)"
                .AreaIndex = 5
                .SummaryType = DevExpress.Data.PivotGrid.PivotSummaryType.Custom
            End With
            .Fields.Add(PPOU)

            SetStylePorc(PPOU, Pgrid)

            ' Hidden field bound to the PROY column. It is kept apart from the calculated
            ' projection above.
            Dim PProy As New PivotGridField("PROY", PivotArea.DataArea)

            With PProy
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "ProyecciónOculta"
                .AreaIndex = 21
                .Visible = False
            End With
            .Fields.Add(PProy)


            Dim PPorcProy As New PivotGridField("PORCPROY", PivotArea.DataArea)

            With PPorcProy
                ' Unlike the other fields, which get GUIDs, this one has a fixed Name.
                .Name = "PorcProy"
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = FormatType.Custom
                .UnboundType = DevExpress.Data.UnboundColumnType.Integer
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' Same expression as Proyección, but displayed as each cell's share of the
                ' column's grand total of projections.
                .UnboundExpression = "Iif([" & Pgrid.Fields("matraa").ExpressionFieldName & "]==0,[" & Pgrid.Fields("mmes").ExpressionFieldName & "]*" & Prd.ToString.Replace(",", ".") & "," &
                                                                                                                                      "Iif([" & Pgrid.Fields("mmesa").ExpressionFieldName & "]*(1+(((([" & Pgrid.Fields("mmes").ExpressionFieldName & "]/[" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1)*100)/100))>=[" & Pgrid.Fields("mmes").ExpressionFieldName & "],[" & Pgrid.Fields("mmesa").ExpressionFieldName & "]*(1+(((([" & Pgrid.Fields("mmes").ExpressionFieldName & "]/[" & Pgrid.Fields("matraa").ExpressionFieldName & "])-1)*100)/100))," &
                                                                                                                                      "[" & Pgrid.Fields("mmes").ExpressionFieldName & "]*" & Prd.ToString.Replace(",", ".") & "))"
                .Caption = "% Proyección"
                .AreaIndex = 6
                .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
            End With
            .Fields.Add(PPorcProy)

            Dim ppmesaP As New PivotGridField("PMESA", PivotArea.DataArea)

            With ppmesaP
                .Name = "Totalaa"
                ' Bound to the prior-year total, shown as that cell's share of the column's grand
                ' total.
                .FieldName = "mmesa"
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "% / Total aa."
                .AreaIndex = 7
                .UnboundFieldName = "Df1"
                .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
            End With

            .Fields.Add(ppmesaP)
        End With

    End Sub

    ''' <summary>
    ''' Adds the detailed layout: sales, their share of the column's grand total, and a share of the
    ''' subtotal when agrTerritorio is set.
    ''' </summary>
    Private Sub AddMedidasCuboDetallado()

        Dim k, i As Integer

        k = 0
        i = 1

        'Construir cubo
        With Pgrid
            Dim PpmesB As New PivotGridField("mmes", PivotArea.DataArea)

            With PpmesB
                .Name = System.Guid.NewGuid.ToString
                .CellFormat.FormatString = "#,0"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "Vtas."
                .AreaIndex = 0
            End With
            .Fields.Add(PpmesB)

            Dim PpmesP As New PivotGridField("PVENTAS", PivotArea.DataArea)

            With PpmesP
                .Name = System.Guid.NewGuid.ToString
                ' Bound to the same mmes column as Vtas., so the two show one sum as an amount and
                ' as a percentage.
                .FieldName = "mmes"
                .CellFormat.FormatString = "#,0.00%"
                .CellFormat.FormatType = FormatType.Custom
                .Caption = "% Vtas."
                .AreaIndex = 5
                .UnboundFieldName = "Df1"
                .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumnGrandTotal
            End With
            .Fields.Add(PpmesP)

            k += 1
            ' The subtotal share is only added when a territory grouping is set. Without it, only
            ' the grand-total share remains.
            If agrTerritorio <> "" Then

                Dim PpmesPP As New PivotGridField("PSMES", PivotArea.DataArea)

                With PpmesPP
                    .Name = System.Guid.NewGuid.ToString
                    .FieldName = "mmes"
                    .CellFormat.FormatString = "#,0.00%"
                    .CellFormat.FormatType = FormatType.Custom
                    .Caption = "% / subt."
                    .AreaIndex = 6
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                End With
                .Fields.Add(PpmesPP)
            End If
            i += 1
        End With

    End Sub


#End Region

End Module
