' Builds a points-of-sale layer from a DataTable, storing IdPuntoVenta (or a Nombre column) as
' Nombre, plus Color.
Imports DevExpress.Utils
Imports DevExpress.XtraMap

Public Class VectorItemsLayerPuntosDeVenta
    Inherits VectorItemsLayerBase
    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Nombre", "IdPuntoVenta", "Color")
    End Sub
End Class
