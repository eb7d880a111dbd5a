' Builds the data-area measures of the DevExpress pivot grid held in the module-level Pgrid, with
' one routine for each cube layout: summarized, increment and detailed. Each routine creates
' PivotGridField objects bound to source columns such as mmes, mmesa and matraa. It gives each a
' name, number format, caption and AreaIndex, and appends it to Pgrid.Fields. Computed measures
' are unbound expressions that look up earlier fields through
' Pgrid.Fields(...).ExpressionFieldName, so the base fields must be added before the expressions
' that use them. The routines also read module state: agrTerritorio decides whether share columns
' appear, and diasFaltan and diasTranscurridos drive the projection factor.
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraPivotGrid
Imports System.Windows.Forms
Imports DevExpress

Partial Public Module GenerarCubosDev

#Region "Cubo Resumido"
    ''' <summary>
    ''' Adds current sales, a hidden prior-year column, their difference and their percentage
    ''' change. Only when agrTerritorio is non-empty does it add the share-of-total and
    ''' share-of-subtotal columns.
    ''' </summary>
    Private Sub AddMedidasCuboResumido()
        ' Both counters are only incremented within this file.
        Dim IsEnabledSummaryTotal As Integer = 0 : Dim IdMed As Integer = 1
        With Pgrid
            '................Medida MES.
            Dim pivotGridSales1 As PivotGridField = New PivotGridField("mmes", PivotArea.DataArea)
            With pivotGridSales1
                ' A fresh GUID as Name keeps every field name distinct, even when two fields end
                ' up bound to the same column, as PMES and PSMES do below.
                pivotGridSales1.Name = System.Guid.NewGuid.ToString
                ' The custom format "#,0" shows whole numbers with group separators, so 12345.6
                ' displays as 12,346 using the current culture's separator.
                pivotGridSales1.CellFormat.FormatString = "#,0"
                pivotGridSales1.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales1.Caption = "Vtas."
                pivotGridSales1.AreaIndex = 0
                Pgrid.Fields.Add(pivotGridSales1)
            End With
            '................Medida Mes aa.
            Dim pivotGridSales1a As PivotGridField = New PivotGridField("mmesa", PivotArea.DataArea)
            With pivotGridSales1a
                pivotGridSales1a.Name = System.Guid.NewGuid.ToString
                pivotGridSales1a.CellFormat.FormatString = "#,0"
                pivotGridSales1a.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales1a.Caption = "Volumen aa."
                pivotGridSales1a.AreaIndex = 1
                ' The field is hidden but stays in the collection, so the Inc and Inc %
                ' expressions below can still reference it by its ExpressionFieldName.
                pivotGridSales1a.Visible = False
                Pgrid.Fields.Add(pivotGridSales1a)
            End With
            '................Incremento Inc
            Dim pivotGridSales5 As PivotGridField = New PivotGridField("Inc", PivotArea.DataArea)
            With pivotGridSales5
                pivotGridSales5.Name = System.Guid.NewGuid.ToString
                pivotGridSales5.UnboundType = DevExpress.Data.UnboundColumnType.Integer
                ' With UseSummaryValues the expression runs on the aggregated cell values of the
                ' referenced fields, not row by row. For example, mmes 120 and mmesa 100 in a cell
                ' give Inc 20. This option applies to the whole grid and is set again before each
                ' expression field.
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' The lookups by field name only succeed because mmes and mmesa were added to
                ' Pgrid.Fields in the steps just above.
                pivotGridSales5.UnboundExpression = String.Format("[{0}] - [{1}]", Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName)
                pivotGridSales5.Caption = "Inc. Vtas."
                pivotGridSales5.AreaIndex = 2
                Pgrid.Fields.Add(pivotGridSales5)
            End With
            '................ Incremento %
            Dim pivotGridSales6 As PivotGridField = New PivotGridField("Inc %", PivotArea.DataArea)
            With pivotGridSales6
                pivotGridSales6.Name = System.Guid.NewGuid.ToString
                pivotGridSales6.CellFormat.FormatString = "#,0.00%"
                pivotGridSales6.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales6.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' The Iif returns 0 when mmesa is 0, which avoids a division by zero. Otherwise it
                ' computes mmes/mmesa - 1: with 120 and 100 that is 0.2, and the "#,0.00%" format
                ' multiplies by 100 to show 20.00%.
                pivotGridSales6.UnboundExpression = String.Format("Iif([{0}]==0,0,(([{1}] / [{2}])-1))", Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName)
                pivotGridSales6.Caption = "Inc %"
                pivotGridSales6.AreaIndex = 4
                pivotGridSales6.SummaryType = PivotSummaryType.Custom
                Pgrid.Fields.Add(pivotGridSales6)
                ' The field is already in Pgrid when SetStylePorc receives it together with the
                ' grid.
                SetStylePorc(pivotGridSales6, Pgrid)
            End With
            '..................... % / Vtas.
            If agrTerritorio <> "" Then
                Dim pivotGridSales3 As PivotGridField
                pivotGridSales3 = New PivotGridField("PMES", PivotArea.DataArea)
                With pivotGridSales3
                    pivotGridSales3.Name = System.Guid.NewGuid.ToString
                    ' The constructor bound the field to a column named "PMES"; this assignment
                    ' rebinds it to mmes, so the column shows sales in a different display mode.
                    pivotGridSales3.FieldName = "mmes"
                    pivotGridSales3.CellFormat.FormatString = "#,0.00%"
                    pivotGridSales3.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    pivotGridSales3.Caption = "% / total"
                    pivotGridSales3.AreaIndex = 5
                    pivotGridSales3.UnboundFieldName = "Df1"
                    ' PercentOfColumnGrandTotal divides each cell by its column's grand total. For
                    ' example, a territory with 30 in a column totaling 120 shows 25.00%.
                    pivotGridSales3.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                    Pgrid.Fields.Add(pivotGridSales3)
                End With
                IsEnabledSummaryTotal = IsEnabledSummaryTotal + 1
                '..................% / Subt.
                pivotGridSales3 = New PivotGridField("PSMES", PivotArea.DataArea)
                With pivotGridSales3
                    pivotGridSales3.Name = System.Guid.NewGuid.ToString
                    pivotGridSales3.FieldName = "mmes"
                    pivotGridSales3.CellFormat.FormatString = "#,0.00%"
                    pivotGridSales3.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    pivotGridSales3.Caption = "% / subt."
                    pivotGridSales3.AreaIndex = 6
                    ' PercentOfColumn measures each cell against the total of its enclosing column
                    ' group (the subtotal) instead of the grand total.
                    pivotGridSales3.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                    Pgrid.Fields.Add(pivotGridSales3)
                End With
            End If
            IdMed = IdMed + 1
        End With
    End Sub
#End Region

#Region "Cubo Incremento"
    ''' <summary>
    ''' Adds the enrollment measures, the prior-year totals and their shares, growth over the
    ''' normalized prior year, a projection, and the projection's over or under amount against the
    ''' prior year. Several of these expressions read matraa and mmesa, so those fields are added
    ''' before the expressions.
    ''' </summary>
    Private Sub AddMedidasCuboIncremento()
        With Pgrid
            '................. Matricula.
            Dim pivotGridSales1 As New PivotGridField("mmes", PivotArea.DataArea)
            With pivotGridSales1
                pivotGridSales1.Name = System.Guid.NewGuid.ToString
                pivotGridSales1.CellFormat.FormatString = "#,0"
                pivotGridSales1.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales1.Caption = "Matricul."
                pivotGridSales1.AreaIndex = 0
                Pgrid.Fields.Add(pivotGridSales1)
            End With
            '................AA (TOTAL).
            Dim pivotGridSales2 As New PivotGridField("mmesa", PivotArea.DataArea)
            With pivotGridSales2
                pivotGridSales2.Name = System.Guid.NewGuid.ToString
                pivotGridSales2.CellFormat.FormatString = "#,0"
                pivotGridSales2.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales2.Caption = "Total aa."
                ' This prior-year total sits at AreaIndex 4, between the projection (3) and O /
                ' (U) (5), even though it is added second.
                pivotGridSales2.AreaIndex = 4
                Pgrid.Fields.Add(pivotGridSales2)
            End With
            '.................MES / Matric.
            Dim pivotGridSales4 As New PivotGridField("PMES", PivotArea.DataArea)
            With pivotGridSales4
                pivotGridSales4.Name = System.Guid.NewGuid.ToString
                pivotGridSales4.FieldName = "mmes"
                pivotGridSales4.CellFormat.FormatString = "#,0.00%"
                pivotGridSales4.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales4.Caption = "% / total"
                pivotGridSales4.AreaIndex = 1
                pivotGridSales4.UnboundFieldName = "Df1"
                pivotGridSales4.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                Pgrid.Fields.Add(pivotGridSales4)
            End With
            '.................AA (Tasa).
            Dim pivotGridSales3 As New PivotGridField("matraa", PivotArea.DataArea)
            With pivotGridSales3
                pivotGridSales3.Name = System.Guid.NewGuid.ToString
                pivotGridSales3.CellFormat.FormatString = "#,0"
                pivotGridSales3.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales3.Caption = "Aa. Norm."
                ' matraa is hidden and placed at a high index; within this routine it only feeds
                ' the % ^aa.N, projection and O / (U) expressions.
                pivotGridSales3.AreaIndex = 20
                pivotGridSales3.Visible = False
                Pgrid.Fields.Add(pivotGridSales3)
            End With
            '................. % s/ AA.
            Dim pivotGridSales5 As PivotGridField = New PivotGridField("AA", PivotArea.DataArea)
            With pivotGridSales5
                pivotGridSales5.Name = System.Guid.NewGuid.ToString
                pivotGridSales5.CellFormat.FormatString = "#,0.00%"
                pivotGridSales5.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales5.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' This is the same guarded growth formula as Inc %, measured against matraa. For
                ' example, mmes 120 and matraa 100 give 20.00%, and matraa 0 gives 0.
                pivotGridSales5.UnboundExpression = String.Format("Iif([{0}]==0,0,(([{1}] / [{2}])-1))", Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName)
                pivotGridSales5.Caption = "% ^aa.N"
                pivotGridSales5.AreaIndex = 2
                pivotGridSales5.SummaryType = PivotSummaryType.Custom
                Pgrid.Fields.Add(pivotGridSales5)
            End With
            SetStylePorc(pivotGridSales5, Pgrid)
            '................PROY [VOLUMEN PROYECT. SIN PORCENT. DE PARTICIP. EN VTAS.]
            Dim Tasa As Double = (diasFaltan + diasTranscurridos) / diasTranscurridos
            Dim pivotGridSales7 As PivotGridField = New PivotGridField("PROYAA", PivotArea.DataArea)
            With pivotGridSales7
                pivotGridSales7.Name = System.Guid.NewGuid.ToString
                pivotGridSales7.CellFormat.FormatString = "#,0"
                pivotGridSales7.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales7.UnboundType = DevExpress.Data.UnboundColumnType.Integer
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' When matraa is 0 the projection is mmes*Tasa. Otherwise the factor
                ' 1+((((mmes/matraa)-1)*100)/100) reduces to mmes/matraa, and the result is mmesa
                ' times that factor if this is at least mmes, else mmes*Tasa. For example, with
                ' mmes 120, matraa 100 and Tasa 1.5: mmesa 150 gives 150*1.2 = 180, while mmesa 90
                ' gives 108 < 120, so 120*1.5 = 180. The Replace call swaps a decimal comma for a
                ' dot, so Tasa is written as a number the expression parser reads.
                pivotGridSales7.UnboundExpression = String.Format("Iif([{0}]==0,[{1}]*{2},Iif([{3}]*(1+(((([{4}]/[{5}])-1)*100)/100))>=[{6}],[{7}]*(1+(((([{8}]/[{9}])-1)*100)/100)),[{10}]*{11}))", Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Tasa.ToString.Replace(",", "."), Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Tasa.ToString.Replace(",", "."))
                pivotGridSales7.Caption = "Proyección"
                pivotGridSales7.AreaIndex = 3
                pivotGridSales7.SummaryType = PivotSummaryType.Custom
                Pgrid.Fields.Add(pivotGridSales7)
            End With
            '............ O /(U)
            Dim pivotGridSales6 As PivotGridField = New PivotGridField("POU", PivotArea.DataArea)
            With pivotGridSales6
                pivotGridSales6.Name = System.Guid.NewGuid.ToString
                pivotGridSales6.CellFormat.FormatString = "#,0"
                pivotGridSales6.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales6.UnboundType = DevExpress.Data.UnboundColumnType.Integer
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' This is the same projection as PROYAA with mmesa subtracted in every branch, so
                ' it shows how far the projection is over or under last year. In the earlier
                ' example with mmesa 150, it gives 180 - 150 = 30.
                pivotGridSales6.UnboundExpression = String.Format("Iif([{0}]==0,([{1}]*{2}) - [{3}],Iif([{4}]*(1+(((([{5}]/[{6}])-1)*100)/100))>=[{7}],([{8}]*(1+(((([{9}]/[{10}])-1)*100)/100)))- [{11}],([{12}]*{13})- [{14}]))", Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Tasa.ToString.Replace(",", "."), Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Tasa.ToString.Replace(",", "."), Pgrid.Fields("mmesa").ExpressionFieldName)
                pivotGridSales6.Caption = "O / (U)"
                pivotGridSales6.AreaIndex = 5
                pivotGridSales6.SummaryType = PivotSummaryType.Custom
                Pgrid.Fields.Add(pivotGridSales6)
            End With
            ' The same styling routine is applied here to an integer field, not only to percentage
            ' fields.
            SetStylePorc(pivotGridSales6, Pgrid)
            '.........Proyeccion Oculta.
            Dim pivotGridSales12 As New PivotGridField("PROY", PivotArea.DataArea)
            With pivotGridSales12
                pivotGridSales12.Name = System.Guid.NewGuid.ToString
                pivotGridSales12.CellFormat.FormatString = "#,0"
                pivotGridSales12.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales12.Caption = "ProyecciónOculta"
                pivotGridSales12.AreaIndex = 21
                pivotGridSales12.Visible = False
                Pgrid.Fields.Add(pivotGridSales12)
            End With
            '........% Proyecc.
            Dim pivotGridSales8 As PivotGridField = New PivotGridField("PORCPROY", PivotArea.DataArea)
            With pivotGridSales8
                ' Unlike the other fields, whose names are GUIDs, this one has a fixed Name that
                ' is identical on every run.
                pivotGridSales8.Name = "PorcProy"
                pivotGridSales8.CellFormat.FormatString = "#,0.00%"
                pivotGridSales8.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales8.UnboundType = DevExpress.Data.UnboundColumnType.Integer
                Pgrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
                ' The expression repeats PROYAA's projection exactly. The
                ' PercentOfColumnGrandTotal mode then shows each projection as a share of the
                ' column's total projection, for example 180 out of 900 as 20.00%.
                pivotGridSales8.UnboundExpression = String.Format("Iif([{0}]==0,[{1}]*{2},Iif([{3}]*(1+(((([{4}]/[{5}])-1)*100)/100))>=[{6}],[{7}]*(1+(((([{8}]/[{9}])-1)*100)/100)),[{10}]*{11}))", Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Tasa.ToString.Replace(",", "."), Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("mmesa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Pgrid.Fields("matraa").ExpressionFieldName, Pgrid.Fields("mmes").ExpressionFieldName, Tasa.ToString.Replace(",", "."))
                pivotGridSales8.Caption = "% Proyección"
                pivotGridSales8.AreaIndex = 6
                pivotGridSales8.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                Pgrid.Fields.Add(pivotGridSales8)
            End With
            ' The field is rebound from PMESA to the mmesa column, so it shows last year's totals
            ' as a share of the column grand total, mirroring PMES for the current month.
            Dim pivotGridSales11 = New PivotGridField("PMESA", PivotArea.DataArea)
            With pivotGridSales11
                ' This Name is also fixed rather than a GUID.
                pivotGridSales11.Name = "Totalaa"
                pivotGridSales11.FieldName = "mmesa"
                pivotGridSales11.CellFormat.FormatString = "#,0.00%"
                pivotGridSales11.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales11.Caption = "% / Total aa."
                pivotGridSales11.AreaIndex = 7
                pivotGridSales11.UnboundFieldName = "Df1"
                pivotGridSales11.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                Pgrid.Fields.Add(pivotGridSales11)
            End With
        End With
    End Sub
#End Region

#Region "Cubo Detallado"
    ''' <summary>
    ''' Adds sales and the sales share of the column grand total for the detailed cube. The
    ''' share-of-subtotal column is added only when agrTerritorio is non-empty.
    ''' </summary>
    Private Sub AddMedidasCuboDetallado()
        Dim IsEnabledSummaryTotal As Integer = 0 : Dim IdMed As Integer = 1
        With Pgrid
            '......... Ventas.
            Dim pivotGridSales1 As PivotGridField = New PivotGridField("mmes", PivotArea.DataArea)
            With pivotGridSales1
                pivotGridSales1.Name = System.Guid.NewGuid.ToString
                pivotGridSales1.CellFormat.FormatString = "#,0"
                pivotGridSales1.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales1.Caption = "Vtas."
                pivotGridSales1.AreaIndex = 0
                Pgrid.Fields.Add(pivotGridSales1)
            End With
            '......... % /Vtas.
            Dim pivotGridSales3 As New PivotGridField("PVENTAS", PivotArea.DataArea)
            With pivotGridSales3
                pivotGridSales3.Name = System.Guid.NewGuid.ToString
                pivotGridSales3.FieldName = "mmes"
                pivotGridSales3.CellFormat.FormatString = "#,0.00%"
                pivotGridSales3.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                pivotGridSales3.Caption = "% Vtas."
                pivotGridSales3.AreaIndex = 5
                pivotGridSales3.UnboundFieldName = "Df1"
                pivotGridSales3.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumnGrandTotal
                Pgrid.Fields.Add(pivotGridSales3)
            End With
            ' Unlike the summarized cube, this share field is added unconditionally, so the
            ' counter is always incremented here.
            IsEnabledSummaryTotal = IsEnabledSummaryTotal + 1
            '......... % /Subt.
            If agrTerritorio <> "" Then
                Dim pivotGridSales4 As New PivotGridField("PSMES", PivotArea.DataArea)
                With pivotGridSales4
                    pivotGridSales4.Name = System.Guid.NewGuid.ToString
                    pivotGridSales4.FieldName = "mmes"
                    pivotGridSales4.CellFormat.FormatString = "#,0.00%"
                    pivotGridSales4.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                    pivotGridSales4.Caption = "% / subt."
                    pivotGridSales4.AreaIndex = 6
                    ' The value is shown relative to its enclosing column group's total rather
                    ' than the grand total, which separates this column from % Vtas. above.
                    pivotGridSales4.SummaryDisplayType = PivotSummaryDisplayType.PercentOfColumn
                    Pgrid.Fields.Add(pivotGridSales4)
                End With
            End If
            IdMed = IdMed + 1
        End With
    End Sub
#End Region

End Module
