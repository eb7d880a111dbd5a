' Computes custom pivot-grid values. The summary handler builds its results from the underlying
' rows of each cell: an IDAE class letter, an IDAE coefficient, and a market percentage. The
' cell-value handler turns "Rank" cells into a position among the visible values of the innermost
' row field. The two helper functions collect the field values that identify the current cell, so
' the rank handler can look up sibling cells. Both handlers act only on the data field names they
' test, and other fields keep their normal value.
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports DevExpress.Charts
Imports DevExpress.XtraEditors
Imports DevExpress.Docs
Imports DevExpress.XtraSpreadsheet
Imports PELRAVEL.PELRAVEL_Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub Pgrid_CustomSummaryEvent(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotGridCustomSummaryEventArgs)
        Dim Gl_Lista_Campos() As String
        ' Any exception, such as a missing column or a non-numeric value, is traced by the
        ' Catch, and the cell then shows "#Error".
        Try
            'Si hubiera alg?n campo more cambiamos la cadena dentro del bucle en el vector
            ReDim Preserve Gl_Lista_Campos(0)

            ' Picks the source column names for each data field. Any other field leaves the array
            ' element unset, and the second Select also skips that field.
            Select Case e.DataField.ToString
                Case "Cl.IDAE"
                    Gl_Lista_Campos(0) = "TotalEfi"
                Case "Coefic.IDAE"
                    Gl_Lista_Campos(0) = "TotalEfi"
                Case "% / Merc"
                    ReDim Preserve Gl_Lista_Campos(1)
                    Gl_Lista_Campos(0) = "marca"
                    Gl_Lista_Campos(1) = "mmes"
            End Select

            Select Case e.DataField.ToString
                Case "Cl.IDAE", "Coefic.IDAE"
                    ' The drill-down source holds the raw data rows behind the current summary
                    ' cell. The sums below are built from those rows.
                    Dim Gl_Ds_Valores As DevExpress.XtraPivotGrid.PivotDrillDownDataSource = e.CreateDrillDownDataSource
                    Dim Rst_Total, Rst_Demanda As Decimal
                    Dim Row As DevExpress.XtraPivotGrid.PivotDrillDownDataRow
                    Dim I As Integer
                    For I = 0 To Gl_Ds_Valores.RowCount - 1
                        Row = Gl_Ds_Valores.Item(I)
                        Rst_Total += Row.Item(Gl_Lista_Campos(0))
                        Rst_Demanda += Row.Item("mmes")
                    Next
                    If Gl_Ds_Valores.RowCount > 0 Then
                        Dim Rst_Result As Decimal
                        If Rst_Demanda = 0 Then
                            ' A demand of zero is marked by this sentinel ratio. It falls between
                            ' the upper bound of "C" (exclusive) and the lower bound of "D", so no
                            ' letter band catches it and it reaches the "-" case.
                            Rst_Result = -4.999999999999D
                        Else
                            Rst_Result = Rst_Total / Rst_Demanda
                        End If

                        ' The ratio is mapped to a letter band. For example, a total of -20 over a
                        ' demand of 1 gives -20, which is "B", and 30 over 100 gives 0.3, which is
                        ' "D". Ratios below -100 match no band and show "-".
                        If e.DataField.ToString = "Cl.IDAE" Then
                            'Si los intervalos est?n mal definidos aparecer? RES nulo. Conviene cuando corregimos mal y fallan.
                            Select Case True
                                Case Rst_Result >= -100 And Rst_Result < -25
                                    e.CustomValue = "A"
                                Case Rst_Result >= -25 And Rst_Result < -15
                                    e.CustomValue = "B"
                                Case Rst_Result >= -15 And Rst_Result < -4.999999999999
                                    e.CustomValue = "C"
                                Case Rst_Result <= 5 And Rst_Result >= -4.999999999998
                                    e.CustomValue = "D"
                                Case Rst_Result <= 15 And Rst_Result > 5
                                    e.CustomValue = "E"
                                Case Rst_Result <= 25 And Rst_Result > 15
                                    e.CustomValue = "F"
                                Case Rst_Result > 25
                                    e.CustomValue = "G"
                                Case Rst_Result = -4.999999999999
                                    e.CustomValue = "-"
                                Case Else
                                    e.CustomValue = "-"
                            End Select
                        Else
                            ' The coefficient field shows the raw ratio, and shows "-" only when
                            ' demand was zero.
                            Select Case True
                                Case Rst_Result = -4.999999999999
                                    e.CustomValue = "-"
                                Case Else
                                    e.CustomValue = Rst_Result
                            End Select
                        End If
                    End If
                Case "% / Merc"
                    Dim Gl_Ds_Valores As DevExpress.XtraPivotGrid.PivotDrillDownDataSource = e.CreateDrillDownDataSource
                    Dim Rst_Total As Double
                    Dim Rst_Demanda, Rst_Media As Decimal
                    Dim Row As DevExpress.XtraPivotGrid.PivotDrillDownDataRow
                    Dim I As Integer
                    For I = 0 To Gl_Ds_Valores.RowCount - 1
                        Row = Gl_Ds_Valores.Item(I)
                        ' Each row adds its own marca/mmes ratio into a Double total. The marca
                        ' and mmes sums used for the multi-row case are kept apart from it.
                        Rst_Total += Row.Item(Gl_Lista_Campos(0)) / (Row.Item(Gl_Lista_Campos(1)))
                        Rst_Demanda += Row.Item("mmes")
                        Rst_Media += Row.Item("marca")
                    Next
                    ' A single row shows that row's own ratio. Several rows show total marca over
                    ' total mmes, which is a weighted ratio. For example, rows (10, 50) and (30,
                    ' 50) give 40/100 = 0.4, not the summed ratios 0.2 + 0.6 = 0.8.
                    If Gl_Ds_Valores.RowCount = 1 Then
                        '19/11/2014 Si fuera 0 asignamos vacio casos que provocaban divisi?n por cero
                        If Rst_Demanda = 0 Then
                            e.CustomValue = ""
                        Else
                            e.CustomValue = Rst_Total
                        End If
                    Else
                        '19/11/2014 Si fuera 0 asignamos vacio casos que provocaban divisi?n por cero
                        If Rst_Demanda = 0 Then
                            e.CustomValue = ""
                        Else
                            e.CustomValue = Rst_Media / Rst_Demanda
                        End If
                    End If

            End Select

        Catch ex As Exception
            System.Diagnostics.Trace.TraceError(ex.ToString())
            e.CustomValue = "#Error"
        End Try

    End Sub
    ''' <summary>
    ''' Returns the current cell's value for each column field, in the order of e.GetColumnFields().
    ''' The result serves as column coordinates for e.GetCellValue.
    ''' </summary>
    Private Function GetColumnFieldValues(ByVal e As DevExpress.XtraPivotGrid.PivotCellValueEventArgs) As Object()
        Dim list As New List(Of Object)()
        For Each field As DevExpress.XtraPivotGrid.PivotGridField In e.GetColumnFields()
            list.Add(e.GetFieldValue(field))
        Next field
        Return list.ToArray()
    End Function
    ''' <summary>
    ''' Returns the current cell's row field values in field order. PGrid_CustomCellValue overwrites
    ''' the last element to move along the innermost row field.
    ''' </summary>
    Private Function GetRowFieldValues(ByVal e As DevExpress.XtraPivotGrid.PivotCellValueEventArgs) As Object()
        Dim list As New List(Of Object)()
        For Each field As DevExpress.XtraPivotGrid.PivotGridField In e.GetRowFields()
            list.Add(e.GetFieldValue(field))
        Next field
        Return list.ToArray()
    End Function

    ''' <summary>
    ''' A "Rank" cell gets 1 plus the number of visible values of e.RowField whose cell is strictly
    ''' greater, with the same column and outer row values. Tied cells share a rank. For example,
    ''' with values 50, 80, 80 and 20, both 80s rank 1, 50 ranks 3 and 20 ranks 4.
    ''' </summary>
    Public Sub PGrid_CustomCellValue(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellValueEventArgs)
        If e.DataField.ToString = "Rank" Then
            If Not e.RowField Is Nothing Then
                Dim rowValues() As Object = GetRowFieldValues(e)
                Dim colValues() As Object = GetColumnFieldValues(e)
                Dim valueCurrent As Decimal = Convert.ToDecimal(e.GetCellValue(colValues, rowValues, e.DataField))
                Dim allRowValues As List(Of Object) = e.RowField.GetVisibleValues()
                Dim rank As Integer = 1
                For Each rowValue As Object In allRowValues
                    ' This moves the lookup to a sibling in the same row-field level. The outer
                    ' row values stay fixed.
                    rowValues(rowValues.Length - 1) = rowValue
                    Dim cellValue As Object = e.GetCellValue(colValues, rowValues, e.DataField)
                    ' Cells with no value are skipped, so empty siblings never push the rank down.
                    If cellValue IsNot Nothing AndAlso Convert.ToDecimal(cellValue) > valueCurrent Then
                        rank += 1
                    End If
                Next rowValue
                e.Value = rank
            Else
                ' Without a row field there are no siblings to compare, so the cell gets no rank.
                e.Value = Nothing
            End If
        End If
    End Sub

End Class
