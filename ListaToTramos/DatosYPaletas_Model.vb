''' <summary>
''' What UC_EdTramosMapa is loaded with: the values to split into ranges (column 0 of DtDatos) and
''' the user's palettes (row 0 of DtPaletas, four comma-separated colour lists).
''' </summary>
Public Class DatosYPaletas_Model
    Public Property DtDatos As DataTable
    Public Property DtPaletas As DataTable
End Class
