' Builds DevExpress pivot grid fields from a list of dimension names and adds them to one area of
' the shared grid Pgrid. Each name is checked against a fixed set of date hierarchies. A hierarchy
' name expands into several fields that read the same source column but use different
' GroupInterval values, added from coarsest to finest so they nest as year, quarter, month, week
' and day levels. Any other name becomes one plain field. Pgrid must already hold a grid, because
' fields are added to it directly.
Imports DevExpress.XtraPivotGrid

Partial Public Module GenerarCubosDev

    ''' <summary>
    ''' Matriz must not be Nothing, since its Length is read first. pivotarea decides whether every
    ''' field created here goes to rows, columns, data or filter.
    ''' </summary>
    Private Sub AddDimensiones(Matriz() As String, pivotarea As PivotArea)

        ' Shared by the cases that create a single field. The cases that create several fields
        ' declare their own locals instead.
        Dim p As PivotGridField

        ' An empty array adds nothing. The loop alone would also add nothing; this test just skips
        ' the With block.
        If Matriz.Length <> 0 Then
            With Pgrid
                ' Entries are handled one by one, so fields appear in the area in array order. A
                ' repeated name adds its fields again.
                For Each Dimension As String In Matriz
                    Select Case Dimension
                        ' A blank entry adds no field, so empty slots in Matriz are skipped.
                        Case ""
                        ' Two fields are created with names from TraduceCampo, but both are then
                        ' rebound to the raw "Edad Usado" column. They differ only in grouping:
                        ' year first, then month.
                        Case "Edad Usado"
                            Dim p_A As New PivotGridField(TraduceCampo("AñoVO"), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo("EdadVO"), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            ' Setting FieldName replaces the name given to the constructor.
                            ' Without it, the field would read the column named by
                            ' TraduceCampo("AñoVO").
                            p_A.FieldName = "Edad Usado"
                            p_A.Caption = "AñoVO"
                            p_A.Tag = TraduceCampo("AñoVO")
                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = "Edad Usado"
                            p_M.Caption = "EdadVO"
                            p_M.Tag = TraduceCampo("EdadVO")
                            .Fields.Add(p_A)
                            .Fields.Add(p_M)

                        ' A single field with no GroupInterval, so it shows the column's values as
                        ' they are, under a fixed caption.
                        Case "Tr. Edad Usado"
                            p = New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            p.FieldName = TraduceCampo(Dimension)
                            p.Caption = "Tr. Edad Usado"
                            p.Tag = TraduceCampo(Dimension)
                            .Fields.Add(p)

                        ' Both fields read the same translated column. The year field sits above
                        ' the month field. For example, a record in month 3 of year Y is listed
                        ' under Año = Y, then Mes = 3.
                        Case "Año + Mes"

                            Dim p_A As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            p_A.FieldName = TraduceCampo(Dimension)
                            p_A.Caption = "Año"
                            p_A.Tag = "Año"
                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = TraduceCampo(Dimension)
                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"
                            .Fields.Add(p_A)
                            .Fields.Add(p_M)

                        ' No FieldName or GroupInterval is set. The two fields therefore read two
                        ' separate columns, named by TraduceCampo("AñoAcum") and
                        ' TraduceCampo("MesAcum"), and show their values ungrouped under the
                        ' captions Año and Mes.
                        Case "Acumulado"
                            Dim p_A As New PivotGridField(TraduceCampo("AñoAcum"), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo("MesAcum"), pivotarea)

                            p_A.Caption = "Año"
                            p_A.Tag = "Año"

                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"

                            .Fields.Add(p_A)
                            .Fields.Add(p_M)

                        ' Both names build the same three-level hierarchy on one column. The
                        ' quarter level, numbered 1 to 4, sits between year and month, so month 5
                        ' falls under Trimestre 2.
                        Case "Trimestre + Mes", "Tiempos"
                            Dim p_A As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_T As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            p_A.FieldName = TraduceCampo(Dimension)
                            p_A.Caption = "Año"
                            p_A.Tag = "Año"

                            p_T.GroupInterval = PivotGroupInterval.DateQuarter
                            p_T.FieldName = TraduceCampo(Dimension)
                            p_T.Caption = "Trimestre"

                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = TraduceCampo(Dimension)
                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"

                            .Fields.Add(p_A)
                            .Fields.Add(p_T)
                            .Fields.Add(p_M)

                        ' Year, then month, then week of the year. Because both month and week
                        ' come from the same date, a week that crosses a month boundary can show
                        ' under two months.
                        Case "Mes + Semana"
                            Dim p_A As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_S As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            p_A.FieldName = TraduceCampo(Dimension)
                            p_A.Caption = "Año"
                            p_A.Tag = "Año"

                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = TraduceCampo(Dimension)
                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"

                            p_S.GroupInterval = PivotGroupInterval.DateWeekOfYear
                            p_S.FieldName = TraduceCampo(Dimension)
                            p_S.Caption = "Semana"
                            p_S.Tag = "Semana"

                            .Fields.Add(p_A)
                            .Fields.Add(p_M)
                            .Fields.Add(p_S)

                        ' The deepest hierarchy: year, month, week of the year, then day. The four
                        ' fields are added in that order so each level nests inside the one before
                        ' it.
                        Case "Semana + Dia"
                            Dim p_A As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_S As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_D As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            p_A.FieldName = TraduceCampo(Dimension)
                            p_A.Caption = "Año"
                            p_A.Tag = "Año"

                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = TraduceCampo(Dimension)
                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"

                            p_S.GroupInterval = PivotGroupInterval.DateWeekOfYear
                            p_S.FieldName = TraduceCampo(Dimension)
                            p_S.Caption = "Semana"
                            p_S.Tag = "Semana"

                            p_D.GroupInterval = PivotGroupInterval.DateDay
                            p_D.FieldName = TraduceCampo(Dimension)
                            p_D.Caption = "Dia"
                            p_D.Tag = "Dia"

                            .Fields.Add(p_A)
                            .Fields.Add(p_M)
                            .Fields.Add(p_S)
                            .Fields.Add(p_D)

                        ' Same as "Semana + Dia" but without the week level, so days sit directly
                        ' under their month.
                        Case "Dia"

                            Dim p_A As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_M As New PivotGridField(TraduceCampo(Dimension), pivotarea)
                            Dim p_D As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            p_A.FieldName = TraduceCampo(Dimension)
                            p_A.Caption = "Año"
                            p_A.Tag = "Año"

                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = TraduceCampo(Dimension)
                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"

                            p_D.GroupInterval = PivotGroupInterval.DateDay
                            p_D.FieldName = TraduceCampo(Dimension)
                            p_D.Caption = "Dia"
                            p_D.Tag = "Dia"

                            .Fields.Add(p_A)
                            .Fields.Add(p_M)
                            .Fields.Add(p_D)

                        ' A single year-level field on the translated column.
                        Case "Año"

                            Dim p_A As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_A.GroupInterval = PivotGroupInterval.DateYear
                            p_A.FieldName = TraduceCampo(Dimension)
                            p_A.Caption = "Año"
                            p_A.Tag = "Año"

                            .Fields.Add(p_A)

                        ' DateMonth groups by month number only. With no year field above it, the
                        ' same month from different years merges into one group.
                        Case "Mes"

                            Dim p_M As New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p_M.GroupInterval = PivotGroupInterval.DateMonth
                            p_M.FieldName = TraduceCampo(Dimension)
                            p_M.Caption = "Mes"
                            p_M.Tag = "Mes"

                            .Fields.Add(p_M)

                        ' The Date interval groups by the calendar date and drops the time part.
                        ' All values on the same date form one group.
                        Case "01 / Mes / Año"

                            p = New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p.GroupInterval = PivotGroupInterval.Date
                            p.FieldName = TraduceCampo(Dimension)
                            p.Caption = "Dia 1 Mes"
                            p.Tag = "Dia 1 Mes"
                            .Fields.Add(p)

                        ' Any other name becomes an ungrouped field. The translated name is used
                        ' as the column, while the caption keeps the name exactly as it was passed
                        ' in.
                        Case Else
                            p = New PivotGridField(TraduceCampo(Dimension), pivotarea)

                            p.FieldName = TraduceCampo(Dimension)
                            p.Caption = Dimension

                            .Fields.Add(p)
                    End Select
                Next
            End With

        End If
    End Sub

End Module
