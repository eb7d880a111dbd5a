''' <summary>
''' Builds a zone layer from a DataTable, with a Nombre attribute and a Color column.
''' </summary>
Public Class VectorItemsLayerZonas
    Inherits VectorItemsLayerBase
    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Nombre", "IdZona", "Color")
    End Sub
End Class
