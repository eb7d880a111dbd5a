''' <summary>
''' Builds a province layer from the embedded shapefile resources, or from a DataTable keyed by its
''' Provincia column.
''' </summary>
Public Class VectorItemsLayerProvincias
    Inherits VectorItemsLayerBase
    Public Sub New()
        MyBase.New(My.Resources.Provincias_shp, My.Resources.Provincias_dbf)
    End Sub
    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Provincia", "Provincia")
    End Sub
End Class
