''' <summary>
''' Builds a municipality layer from the embedded shapefile resources, or from a DataTable keyed by
''' its Municipio column.
''' </summary>
Public Class VectorItemsLayerMunicipios
    Inherits VectorItemsLayerBase
    Public Sub New()
        MyBase.New(My.Resources.Municipios_shp, My.Resources.Municipios_dbf)
    End Sub
    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Municipio", "Municipio")
    End Sub
End Class
