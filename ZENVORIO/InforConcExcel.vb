' Builds and maintains a territory report in a DevExpress spreadsheet: the manager swaps a new
' SpreadsheetControl into a user control, writes a title and a heading row at sheet row 4, and
' puts a bold total row directly underneath. Callers then add or remove data rows, one
' InforConcExcel_Model at a time. Each change finds the current total row through the used range,
' rewrites the data, and calls insertaTotal to move the total and its SUM formulas below the last
' data row. Column G, Parque, exists only when UserInfo.AccesoParque is set, so the headings,
' data, totals and borders all branch on that flag.
Imports NorraNix
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils

Public Class InforConcExcel_Manager

    ''' <summary>
    ''' Created the first time Instance is read and then handed to every caller.
    ''' </summary>
    Private Shared FInstance As InforConcExcel_Manager = Nothing

    Public Shared ReadOnly Property Instance() As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New InforConcExcel_Manager
            End If
            Return FInstance
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reuses a workbook style named HeaderStyle if one exists, so repeated header builds add no
    ''' second style. It then sets bold black 10-point left-aligned text on a transparent fill, and
    ''' returns Nothing if any setting throws.
    ''' </summary>
    Private Function crearEstiloHeader(ByRef ws As Worksheet) As Style

        Dim found As Boolean = False
        Dim MyStyle As Style = Nothing

        For Each styl As Style In ws.Workbook.Styles
            If styl.Name = "HeaderStyle" Then
                MyStyle = styl
                found = True
                Exit For
            End If
        Next

        If Not found Then
            MyStyle = ws.Workbook.Styles.Add("HeaderStyle")
        End If

        With MyStyle
            .BeginUpdate()
            Try
                .Font.Color = Color.Black
                .Font.Bold = True
                .Font.Size = 10
                .Alignment.Horizontal = SpreadsheetHorizontalAlignment.Left
                .Fill.BackgroundColor = Color.Transparent
                .EndUpdate()
                Return MyStyle
            Catch
                Return Nothing
            End Try
        End With

    End Function

    ''' <summary>
    ''' Sets millimetre units, a 9-point default font and no gridlines, then writes the titles and
    ''' the headings in A4:G4. Zero-based index 3 is sheet row 4, so insertaTotal(ws, 3) puts the
    ''' first total at index 4 (sheet row 5), ready for añadirLinea to overwrite.
    ''' </summary>
    Public Sub crearCabecera(ByRef ws As Worksheet)
        Try
            With ws
                .Workbook.Unit = DevExpress.Office.DocumentUnit.Millimeter
                .Cells.Font.Size = 9
                .ActiveView.ShowGridlines = False

                .Cells("A1").Value = "Información del territorio"
                .Cells("A1").Font.Bold = True
                .Cells("A1").Font.Size = 11

                .Cells("A2").Value = "(año movil)"
                .Cells("A2").Font.Bold = True
                .Cells("A2").Font.Size = 10

            End With

            Dim MyCells As CellRange = ws.Range("A4:G4")

            MyCells(0).Value = "Punto Venta"
            MyCells(0).ColumnWidth = 42

            MyCells(1).Value = "Provincia"
            MyCells(1).ColumnWidth = 28

            MyCells(2).Value = "Municipio"
            MyCells(2).ColumnWidth = 42

            MyCells(3).Value = "Cpost"
            MyCells(3).ColumnWidth = 12

            MyCells(4).Value = "Split %"
            MyCells(4).ColumnWidth = 12

            MyCells(5).Value = "Matrículas"
            MyCells(5).ColumnWidth = 17

            ' Without Parque access G4 stays empty, but the header style below still covers all of
            ' A4:G4.
            If UserInfo.AccesoParque Then
                MyCells(6).Value = "Parque"
                MyCells(6).ColumnWidth = 12
            End If

            '-- Estilo: negrita...
            MyCells.Style = crearEstiloHeader(ws)

            '-- Se inserta la fila total:
            insertaTotal(ws, 3)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes the model into the row that currently holds the total, then insertaTotal moves the
    ''' total one row down. Example: with only the header and the total present, the used range ends
    ''' at index 4, so the data lands in sheet row 5 and the total moves to index 5 with
    ''' =SUM(F5:F5).
    ''' </summary>
    Public Sub añadirLinea(ByRef ws As Worksheet, o_InfConc As InforConcExcel_Model)
        Try

            '-- Se anula el repintado del workbook:
            CType(ws.Workbook, IBatchUpdateable).BeginUpdate()

            '-- Última columna...
            Dim lastRow As Integer = getLastRow(ws)

            '-- Concesionario
            CType(ws.Cells(lastRow, 0), CellRange).Value = o_InfConc.Concesionario

            '-- Provincia
            CType(ws.Cells(lastRow, 1), CellRange).Value = o_InfConc.Provincia

            '-- Municipio
            CType(ws.Cells(lastRow, 2), CellRange).Value = o_InfConc.Municipio

            '-- Cpost
            CType(ws.Cells(lastRow, 3), CellRange).Value = o_InfConc.Cpost

            '-- Split
            CType(ws.Cells(lastRow, 4), CellRange).Value = o_InfConc.Split

            '-- Matrículas
            CType(ws.Cells(lastRow, 5), CellRange).Value = o_InfConc.Matriculas


            '-- Parque
            If UserInfo.AccesoParque Then
                CType(ws.Cells(lastRow, 6), CellRange).Value = o_InfConc.Parque
            End If

            '-- Actualizamos la fila total:
            insertaTotal(ws, lastRow)

            '-- Se definen los Bordes:
            Dim MyRange As CellRange
            ' Dotted grey inside borders run from the first data row, index 4, to the new total
            ' row at lastRow + 1, across A–G or A–F.
            If UserInfo.AccesoParque Then
                MyRange = ws.Range.FromLTRB(0, 4, 6, lastRow + 1)
            Else
                MyRange = ws.Range.FromLTRB(0, 4, 5, lastRow + 1)
            End If

            MyRange.SetInsideBorders(Color.Gray, BorderLineStyle.Dotted)


        Catch ex As Exception
            ' The Finally block still ends the batch update, so the workbook repaints even when
            ' the error propagates.
            Throw
        Finally
            '-- Finalmente repintamos el workbook:
            CType(ws.Workbook, IBatchUpdateable).EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the total row first. It then scans bottom-up from the old last data row to index 4
    ''' and removes each row whose column D text equals Cpost, so a removal never shifts a row still
    ''' to be checked. Example: data at 4–6, total at 7, one match at 5 gives RowsDeleted 1, and the
    ''' total is rebuilt at 7 - 1 - 1 + 1 = 6.
    ''' </summary>
    Public Sub BorrarLinea(ByRef ws As Worksheet, o_InfConc As InforConcExcel_Model)
        Try
            '-- Se anula el repintado del workbook:
            CType(ws.Workbook, IBatchUpdateable).BeginUpdate()

            '-- Última columna...
            Dim lastRow As Integer = getLastRow(ws)

            '-- eliminamos el total:
            ws.Rows.Remove(lastRow) ' de esta manera eliminamos la última línea

            Dim RowsDeleted As Integer = 0
            '-- procedemos a eliminar la línea incsertada:
            For i As Integer = lastRow - 1 To 4 Step -1
                ' The comparison is done on text, and every row carrying the code is removed, not
                ' only the first.
                If CType(ws.Cells(i, 3), CellRange).Value.ToString = o_InfConc.Cpost.ToString Then
                    ws.Rows.Remove(i)
                    RowsDeleted += 1
                End If
            Next

            '-- Actualizamos la fila total:
            insertaTotal(ws, lastRow - RowsDeleted - 1)

            '-- Se definen los Bordes:
            Dim MyRange As CellRange
            If UserInfo.AccesoParque Then
                MyRange = ws.Range.FromLTRB(0, 4, 6, lastRow - RowsDeleted)
            Else
                MyRange = ws.Range.FromLTRB(0, 4, 5, lastRow - RowsDeleted)
            End If

            MyRange.SetInsideBorders(Color.Gray, BorderLineStyle.Dotted)


        Catch ex As Exception
            Throw
        Finally
            '-- Finalmente repintamos el workbook:
            CType(ws.Workbook, IBatchUpdateable).EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Places the total at index linea + 1, where linea is the last data row, or 3 when no data
    ''' exists. The SUM runs from F5 (and G5) down to one-based row linea + 1, which is that same
    ''' last data row.
    ''' </summary>
    Private Sub insertaTotal(ws As Worksheet, linea As Integer)
        Try
            CType(ws.Cells(linea + 1, 4), CellRange).Value = "Total"
            CType(ws.Cells(linea + 1, 5), CellRange).Formula = $"=SUM(F5:F{linea + 1})"
            CType(ws.Cells(linea + 1, 5), CellRange).Font.Bold = True

            If UserInfo.AccesoParque Then
                CType(ws.Cells(linea + 1, 6), CellRange).Formula = $"=SUM(G5:G{linea + 1})"
                CType(ws.Cells(linea + 1, 6), CellRange).Font.Bold = True
            End If

            ' Data rows may hold cells that were bold while they served as the total row, so each
            ' one is reset to normal weight and given the #,# format.
            For i As Integer = 4 To linea
                CType(ws.Cells(i, 4), CellRange).Font.Bold = False
                CType(ws.Cells(i, 5), CellRange).Font.Bold = False
                CType(ws.Cells(i, 5), CellRange).NumberFormat = "#,#"
                If UserInfo.AccesoParque Then
                    CType(ws.Cells(i, 6), CellRange).Font.Bold = False
                    CType(ws.Cells(i, 6), CellRange).NumberFormat = "#,#"
                End If
            Next

            CType(ws.Cells(linea + 1, 4), CellRange).Font.Bold = True
            CType(ws.Cells(linea + 1, 5), CellRange).NumberFormat = "#,#"
            If UserInfo.AccesoParque Then
                CType(ws.Cells(linea + 1, 6), CellRange).NumberFormat = "#,#"
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Gives the zero-based bottom index of the used range, which is the total row because the
    ''' total is the lowest row written; 0 if the lookup throws.
    ''' </summary>
    Private Function getLastRow(ws As Worksheet) As Integer
        Try
            Return ws.GetUsedRange().BottomRowIndex
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Disposes the user control's first child and adds a full-size spreadsheet with sheet tabs,
    ''' print area and row headers hidden, then builds the header. Any exception is swallowed.
    ''' </summary>
    Public Sub inicializaPlantilla(ByRef UC_InforConc As UC_InforConc)

        Try
            Dim oldControl As System.Windows.Forms.Control = UC_InforConc.Controls(0)
            UC_InforConc.Controls.RemoveAt(0)
            oldControl.Dispose()

            Dim Myxls As New DevExpress.XtraSpreadsheet.SpreadsheetControl()
            With Myxls
                .Dock = System.Windows.Forms.DockStyle.Fill
                .Location = New System.Drawing.Point(0, 0)
                .Name = "excelControl"
                With .Options
                    .TabSelector.Visibility = DevExpress.XtraSpreadsheet.SpreadsheetElementVisibility.Hidden
                    .View.ShowPrintArea = False
                    .View.ShowRowHeaders = False
                End With
                .Size = New System.Drawing.Size(557, 381)
                .TabIndex = 0
            End With

            UC_InforConc.Controls.Add(Myxls)

            crearCabecera(Myxls.ActiveWorksheet)
        Catch
        End Try

    End Sub

End Class

''' <summary>
''' Holds one report row. añadirLinea copies it into columns A to G, and BorrarLinea matches rows by
''' Cpost.
''' </summary>
Public Class InforConcExcel_Model

    Private _Concesionario As String
    Private _Provincia As String
    Private _Municipio As String
    Private _Cpost As String
    Private _Split As Double
    Private _Matriculas As Integer
    Private _Parque As Integer

    Public Sub New()

    End Sub

    ''' <summary>
    ''' CInt rounds Matriculas to the nearest integer, and halves go to the even neighbour, so 2.5
    ''' becomes 2.
    ''' </summary>
    Public Sub New(_Concesionario As String, _Provincia As String, _Municipio As String, _Cpost As String, _Split As Integer, _Matriculas As Double, _Parque As Integer)
        Me._Concesionario = _Concesionario
        Me._Provincia = _Provincia
        Me._Municipio = _Municipio
        Me._Cpost = _Cpost
        Me._Split = _Split
        Me._Matriculas = CInt(_Matriculas)
        Me._Parque = _Parque
    End Sub

    Public Overloads Property Concesionario() As String
        Set(ByVal Value As String)
            _Concesionario = Value
        End Set
        Get
            Return _Concesionario
        End Get
    End Property

    Public Overloads Property Provincia() As String
        Set(ByVal Value As String)
            _Provincia = Value
        End Set
        Get
            Return _Provincia
        End Get
    End Property

    Public Overloads Property Municipio() As String
        Set(ByVal Value As String)
            _Municipio = Value
        End Set
        Get
            Return _Municipio
        End Get
    End Property

    Public Overloads Property Cpost() As String
        Set(ByVal Value As String)
            _Cpost = Value
        End Set
        Get
            Return _Cpost
        End Get
    End Property

    Public Overloads Property Matriculas() As Integer
        Set(ByVal Value As Integer)
            _Matriculas = Value
        End Set
        Get
            Return _Matriculas
        End Get
    End Property

    Public Overloads Property Parque() As Integer
        Set(ByVal Value As Integer)
            _Parque = Value
        End Set
        Get
            Return _Parque
        End Get
    End Property

    Public Overloads Property Split() As Double
        Set(ByVal Value As Double)
            _Split = Value
        End Set
        Get
            Return _Split
        End Get
    End Property

End Class
