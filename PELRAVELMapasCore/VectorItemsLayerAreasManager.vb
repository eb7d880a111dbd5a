' Builds an areas layer from a data table, handing the base class the column names Nombre, IdArMa
' and Color.
Imports System.Data

Public Class VectorItemsLayerAreasManager
    Inherits VectorItemsLayerBase

    Public Sub New(ByRef dt As DataTable)
        MyBase.New(dt, "Nombre", "IdArMa", "Color")
    End Sub

End Class
