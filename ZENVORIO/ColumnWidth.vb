''' <summary>
''' Ancho fijo de una columna de rejilla (GridBase.cargarDataGridDesdeDataTable).
''' </summary>
Public Class ColumnWidth
    Public Property NombreColumna As String
    Public Property ColumnaWidth As Integer
End Class
