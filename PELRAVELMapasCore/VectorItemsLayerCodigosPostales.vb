' Postal code layer. One constructor loads shapefile and dbf data from embedded resources, the
' other takes a data table and passes Cod_Postal for both named columns.
Imports DevExpress.XtraMap
Imports System.Data

Public Class VectorItemsLayerCodigosPostales
    Inherits VectorItemsLayerBase

    Public Sub New()
        MyBase.New(My.Resources.Cps_Simplificado_3_shp, My.Resources.Cps_Simplificado_3_dbf)
    End Sub

    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Cod_Postal", "Cod_Postal")
    End Sub

End Class
