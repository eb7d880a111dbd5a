''' <summary>
''' Builds the PUNTOSDEVENTA layer, or one given another name, whose VectorItemsLayerPuntosDeVenta
''' needs a DataTable and is labelled with "{Etiqueta}".
''' </summary>
Public Class CapaPuntosDeVenta
    Inherits CapaBase
    Const NOMBRECAPA As String = "PUNTOSDEVENTA"


    Public Sub New(ByVal dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerPuntosDeVenta(dt))
    End Sub


End Class
