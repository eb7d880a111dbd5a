' Rewrites the display text of a pivot grid's cells according to the name of each cell's data
' field. All work happens in the grid's display-text handler, which runs each block below in turn.
' Some recompute a value from cell values and row or column grand totals; others only blank
' zero-looking text. A field name can match more than one block, such as "Dif. Cuotas" or names
' ending in "Ind.Precio", which also end in "Precio", so a later block can overwrite text set by
' an earlier one. Two form flags, isCubeTotalRow and cuboPobConGeotipoNivel1, and
' Funciones.is_CuboPoblacion pick between branches.
Imports DevExpress.Spreadsheet
Imports System.Runtime.InteropServices
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports NorraNix
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' sender is typed Object, so Fields, Cells and the arithmetic on GetCellValue results are
    ''' late-bound and resolved at run time.
    ''' </summary>
    Public Sub PGrid_CustomCellDisplayText(ByVal sender As Object, ByVal e As PivotCellDisplayTextEventArgs)
        Try
            ' Shows the difference, in points, between each cell's share of the mmes total and its
            ' share of the mmesa total. For example, 30 of 200 gives 15.00 and 25 of 250 gives
            ' 10.00, so the cell shows "5.00 p" in the current culture's number format.
            If e.DataField.ToString = "Dif. Cuotas" Then
                Dim total1, total1a As Double
                total1 = 0
                total1a = 0

                ' isCubeTotalRow decides whether each share is taken against the row grand total
                ' or the column grand total.
                If isCubeTotalRow Then
                    total1 = e.GetRowGrandTotal(sender.Fields("mmes"))
                    total1a = e.GetRowGrandTotal(sender.Fields("mmesa"))
                Else
                    total1 = e.GetColumnGrandTotal(sender.Fields("mmes"))
                    total1a = e.GetColumnGrandTotal(sender.Fields("mmesa"))
                End If

                ' Both totals must be nonzero, or one of the divisions would have no meaningful
                ' result, so the cell is left blank instead.
                If total1 <> 0 And total1a <> 0 Then
                    e.DisplayText = String.Format("{0:#,0.00 p}", Math.Round(CDbl(e.GetCellValue(sender.Fields("mmes")) / total1) * 100, 2) - Math.Round(CDbl(e.GetCellValue(sender.Fields("mmesa")) / total1a) * 100, 2))
                Else
                    e.DisplayText = ""
                End If

            End If

            ' Replaces the cell with the row grand total of mmes, so every cell in a row shows the
            ' same number.
            If e.DataField.ToString = "Matricul.Total" Then
                Dim TotalMtl As Double
                TotalMtl = e.GetRowGrandTotal(sender.Fields("mmes"))
                e.DisplayText = String.Format("{0:#,0}", TotalMtl)
            End If

            ' Same as the block above, but for the row grand total of mmesa.
            If e.DataField.ToString = "Matricul.aa.Total" Then
                Dim TotalMtl As Double
                TotalMtl = e.GetRowGrandTotal(sender.Fields("mmesa"))
                e.DisplayText = String.Format("{0:#,0}", TotalMtl)
            End If

            ' Scales the cell's mmes value by the ratio of the marca and mmes row grand totals.
            ' With marca total 1000, mmes total 200 and cell mmes 30, the cell shows 150.
            If e.DataField.ToString.EndsWith("(Norm)") Then
                Dim normalizadores As Double = e.GetRowGrandTotal(sender.Fields("mmes"))
                Dim totales As Double = e.GetRowGrandTotal(sender.Fields("marca"))
                If normalizadores <> 0 Then
                    e.DisplayText = String.Format("{0:#,0}", totales / normalizadores * e.GetCellValue(sender.Fields("mmes")))
                Else
                    e.DisplayText = ""
                End If
            End If

            ' Divides the cell's marca value by the same expected value that the "(Norm)" block
            ' computes. Marca 180 against an expected 150 gives 1.2, which the % format shows as
            ' "120%".
            If e.DataField.ToString.EndsWith("Indice") Then
                Dim subtotales As Double = e.GetRowGrandTotal(sender.Fields("mmes"))
                Dim totales As Double = e.GetRowGrandTotal(sender.Fields("marca"))

                ' A zero marca value shows "0%" and skips the division.
                If e.GetCellValue(sender.Fields("marca")) = 0 Then
                    e.DisplayText = String.Format("{0:#,0%}", 0)
                Else
                    e.DisplayText = String.Format("{0:#,0%}", (e.GetCellValue(sender.Fields("marca"))) / (totales / subtotales * e.GetCellValue(sender.Fields("mmes"))))
                End If

            End If

            ' Expresses the cell's PR value as a percentage of the PR grand total, taken by row or
            ' by column according to isCubeTotalRow. For example, 12 against 10 shows "120.0".
            If e.DataField.ToString.EndsWith("Ind.Precio") Then
                Dim normalizadores As Double = 0
                If isCubeTotalRow Then
                    normalizadores = e.GetRowGrandTotal(sender.Fields("PR"))
                Else
                    normalizadores = e.GetColumnGrandTotal(sender.Fields("PR"))
                End If

                If e.GetCellValue(sender.Fields("PR")) = 0 Then
                    e.DisplayText = ""
                Else
                    e.DisplayText = String.Format("{0:#,0.0}", e.GetCellValue(sender.Fields("PR")) / normalizadores * 100)
                End If

            End If

            ' Shows the cell's marca value minus the expected value from the "(Norm)" block, so
            ' 180 against 150 shows 30. A zero mmes row total leaves the cell blank.
            If e.DataField.ToString = "GOP" Then
                Dim sub0 As Double = e.GetRowGrandTotal(sender.Fields("mmes"))
                Dim to0 As Double = e.GetRowGrandTotal(sender.Fields("marca"))
                If sub0 <> 0 Then
                    e.DisplayText = String.Format("{0:#,0}", e.GetCellValue(sender.Fields("marca")) - to0 / sub0 * e.GetCellValue(sender.Fields("mmes")))
                Else
                    e.DisplayText = ""
                End If
            End If

            ' Uses the same difference as "GOP", rounded through "#,0" text and then converted
            ' back to Double. The sign then picks one of three character codes as the displayed
            ' text.
            If e.DataField.ToString = "Gr" Then
                Dim sub0 As Double = e.GetRowGrandTotal(sender.Fields("mmes"))
                Dim to0 As Double = e.GetRowGrandTotal(sender.Fields("marca"))
                Dim Val As Double = String.Format("{0:#,0}", e.GetCellValue(sender.Fields("marca")) - to0 / sub0 * e.GetCellValue(sender.Fields("mmes")))
                If Val > 0 Then
                    e.DisplayText = Chr(241)
                ElseIf Val < 0 Then
                    e.DisplayText = Chr(242)
                ElseIf Val = 0 Then
                    e.DisplayText = Chr(243)

                End If
            End If


            ' Blanks the text when the Inc value in the cell is zero. Otherwise the grid's own
            ' text stays.
            If e.DataField.ToString.EndsWith("% ^ aa.") Then
                If CDbl(e.GetCellValue(sender.Fields("Inc"))) = 0 Then
                    e.DisplayText = ""
                End If
            End If

            If e.DataField.ToString.EndsWith("Precio") Then
                ' The PR field may be missing from the grid, so it is checked before its cell
                ' value is read.
                If sender.Fields("PR") IsNot Nothing Then
                    If CDbl(e.GetCellValue(sender.Fields("PR"))) = 0 Then
                        e.DisplayText = ""
                    End If
                End If
            End If

            'Millares Valor €
            If e.DataField.ToString.EndsWith("Valor €") Then
                ' These zero checks compare against exact formatted strings, so they only match
                ' when the field's format and the culture produce exactly that text.
                If e.DisplayText = "0.0" Then
                    e.DisplayText = ""
                End If
            End If

            'Millares matriculas
            If e.DataField.ToString.EndsWith("Matricul.") Then
                If e.DisplayText = "0" Then
                    e.DisplayText = ""
                End If


                ' When the population-cube flag is set and a row's mmes grand total is zero, the
                ' cell shows the column grand total of mmes instead.
                If Funciones.is_CuboPoblacion Then
                    If e.GetRowGrandTotal(sender.Fields("mmes")) = "0" Then
                        e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields("mmes")))
                    End If
                End If

                ' Checked a second time because the substitution above can itself produce "0".
                If e.DisplayText = "0" Then
                    e.DisplayText = ""
                End If

            End If
            If e.DataField.ToString.EndsWith("Matr. aa.") Then
                If e.DisplayText = "0" Then
                    e.DisplayText = ""
                End If

                ' Same as the "Matricul." block, using mmesa.
                If Funciones.is_CuboPoblacion Then
                    If e.GetRowGrandTotal(sender.Fields("mmesa")) = "0" Then
                        e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields("mmesa")))
                    End If
                End If

                If e.DisplayText = "0" Then
                    e.DisplayText = ""
                End If
            End If

            '% OCUPACION
            If e.DataField.ToString.EndsWith("% / total") Or e.DataField.ToString.EndsWith("% / subt.") Or e.DataField.ToString.EndsWith("% / Gr. total") Or e.DataField.ToString.EndsWith("% / total H.") Then
                ' Matches only the comma-decimal text "0,00%".
                If e.DisplayText = "0,00%" Then
                    e.DisplayText = ""
                End If
            End If

            If e.DataField.ToString.EndsWith("% aa / tot.") Or e.DataField.ToString.EndsWith("% aa / subt.") Or e.DataField.ToString.EndsWith("% / Gr. total aa") Or e.DataField.ToString.EndsWith("% / total H. aa") Then
                If e.DisplayText = "0,00%" Then
                    e.DisplayText = ""
                End If
            End If

            If e.DataField.ToString.EndsWith("Dif. Cuotas") Then
                ' Only inner cells are blanked; total and grand-total cells keep "0,00 p".
                If e.ColumnValueType = PivotGridValueType.Value And e.RowValueType = PivotGridValueType.Value Then
                    If e.DisplayText = "0,00 p" Then
                        e.DisplayText = ""
                    End If
                End If
            End If

            ' Each "Pob" field shows the column grand total of the field named without dots, so
            ' "Pob.1" reads "Pob1".
            If e.DataField.ToString() = "Pob" Or e.DataField.ToString() = "Pob.1" Or e.DataField.ToString() = "Pob.2" Or e.DataField.ToString() = "Pob.3" Or e.DataField.ToString() = "Pob.4" Or e.DataField.ToString() = "Pob.5" Then
                ' GetCellInfo gives access to the column fields and their values at this cell.
                ' Grand-total columns keep the grid's own text.
                Dim info As PivotCellEventArgs = sender.Cells.GetCellInfo(e.ColumnIndex, e.RowIndex)
                If info.ColumnValueType <> PivotGridValueType.GrandTotal Then
                    ' Without the geotype flag, each pass sets the same text. With the flag, "Pob"
                    ' takes the total at once, and "Pob.1" to "Pob.5" take it only in a column
                    ' whose value is their matching group, where the loop stops. In columns that
                    ' don't match, the grid's own text is kept.
                    For Each field As PivotGridField In info.GetColumnFields()
                        If cuboPobConGeotipoNivel1 = False Then 'Recupero los datos normales cuando no es cubo de poblaciones con geotipos de Nivel 1
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                        End If
                        If cuboPobConGeotipoNivel1 = True And e.DataField.ToString() = "Pob" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 = True And e.DataField.ToString() = "Pob.1" And info.GetFieldValue(field) = "GRUPO 1: ALTO NIVEL ECONÓMICO" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 = True And e.DataField.ToString() = "Pob.2" And info.GetFieldValue(field) = "GRUPO 2: NIVEL ECONÓMICO MEDIO" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 = True And e.DataField.ToString() = "Pob.3" And info.GetFieldValue(field) = "GRUPO 3: BAJO NIVEL ECONÓMICO" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 = True And e.DataField.ToString() = "Pob.4" And info.GetFieldValue(field) = "GRUPO 4: ZONAS TURÍSTICAS" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 = True And e.DataField.ToString() = "Pob.5" And info.GetFieldValue(field) = "GRUPO 5: ZONAS RURALES" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                            Exit For
                        End If
                        ' A "Totales" column value always takes the total but doesn't leave the
                        ' loop.
                        If info.GetFieldValue(field) = "Totales" Then
                            e.DisplayText = String.Format("{0:#,0}", e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace(".", ""))))
                        End If
                        'Para que no muestre los ceros
                        If e.DisplayText = "0" Then e.DisplayText = ""
                    Next
                End If
            End If

            ' Todas las cajas de Pob 1 a 5 y las de T. 
            If e.DataField.ToString() = "T.Pob" Or e.DataField.ToString() = "T.Pob.1" Or e.DataField.ToString() = "T.Pob.2" Or e.DataField.ToString() = "T.Pob.3" Or e.DataField.ToString() = "T.Pob.4" Or e.DataField.ToString() = "T.Pob.5" Then
                ' Shows the mmes value per 10,000 of capacity. The capacity field name drops "T."
                ' and then the dots, so "T.Pob.1" uses "Pob1". For example, 30 against 60,000
                ' shows "5.00".
                Dim cap As Double = e.GetColumnGrandTotal(sender.Fields(e.DataField.ToString.Replace("T.", "").Replace(".", "")))
                ' Pax starts from the cell's own mmes value and is replaced below only in the
                ' cases the loop picks out.
                Dim Pax As Double = e.GetCellValue(sender.Fields("mmes"))
                Dim info1 As PivotCellEventArgs = sender.Cells.GetCellInfo(e.ColumnIndex, e.RowIndex)
                If info1.ColumnValueType <> PivotGridValueType.GrandTotal Then
                    ' With the geotype flag, Pax becomes the mmes column grand total for "T.Pob",
                    ' or for the matching group column. A "Totales" value does the same whatever
                    ' the flag. Any other field value resets Pax to 0 while the flag is set.
                    For Each field As PivotGridField In info1.GetColumnFields()
                        If cuboPobConGeotipoNivel1 And e.DataField.ToString() = "T.Pob" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 And e.DataField.ToString() = "T.Pob.1" And info1.GetFieldValue(field) = "GRUPO 1: ALTO NIVEL ECONÓMICO" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 And e.DataField.ToString() = "T.Pob.2" And info1.GetFieldValue(field) = "GRUPO 2: NIVEL ECONÓMICO MEDIO" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 And e.DataField.ToString() = "T.Pob.3" And info1.GetFieldValue(field) = "GRUPO 3: BAJO NIVEL ECONÓMICO" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 And e.DataField.ToString() = "T.Pob.4" And info1.GetFieldValue(field) = "GRUPO 4: ZONAS TURÍSTICAS" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        End If
                        If cuboPobConGeotipoNivel1 And e.DataField.ToString() = "T.Pob.5" And info1.GetFieldValue(field) = "GRUPO 5: ZONAS RURALES" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        End If
                        If info1.GetFieldValue(field) = "Totales" Then
                            Pax = e.GetColumnGrandTotal(sender.Fields("mmes"))
                            Exit For
                        ElseIf cuboPobConGeotipoNivel1 = True Then
                            Pax = 0
                        End If

                    Next
                End If

                ' Formatting an empty string yields an empty string, so a zero Pax or zero
                ' capacity leaves the cell blank and avoids the division.
                If Pax = 0 Then
                    e.DisplayText = String.Format("{0:#,0.00}", "")
                ElseIf cap = 0 Then
                    e.DisplayText = String.Format("{0:#,0.00}", "")
                Else
                    e.DisplayText = String.Format("{0:#,0.00}", (Pax * 10000 / cap))
                End If
                ' Blanks results that round to "0,00" under a comma-decimal culture.
                If e.DisplayText = "0,00" Then
                    e.DisplayText = ""
                End If
            End If

        Catch ex As Exception
            ' Any exception shows its message in a box, and the cell keeps whatever text was set
            ' before the failure.
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
