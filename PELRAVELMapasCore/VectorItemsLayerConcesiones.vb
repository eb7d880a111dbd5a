''' <summary>
''' Builds a concession layer from a DataTable, with a Nombre attribute and a Color column.
''' </summary>
Public Class VectorItemsLayerConcesiones
    Inherits VectorItemsLayerBase
    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Nombre", "IdConcesion", "Color")
    End Sub
End Class
