''' <summary>
''' Builds the ZONAS layer, or one given another name, whose VectorItemsLayerZonas is built from a
''' DataTable, labelled "{Etiqueta}".
''' </summary>
Public Class CapaZonas
    Inherits CapaBase
    Const NOMBRECAPA As String = "ZONAS"


    Public Sub New(ByVal dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerZonas(dt))
    End Sub

End Class
