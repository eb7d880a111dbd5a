''' <summary>
''' Builds a region layer from a DataTable, with a Nombre attribute and a Color column.
''' </summary>
Public Class VectorItemsLayerRegiones
    Inherits VectorItemsLayerBase
    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Nombre", "IdRegion", "Color")
    End Sub
End Class
