Public Class CapaCodigosPostales
    Inherits CapaBase
    Const NOMBRECAPA As String = "CODIGOSPOSTALES"


    ''' <summary>
    ''' As municipalities: the short forms take the layer name CODIGOSPOSTALES, and without a
    ''' DataTable the shapes come from the embedded shapefile.
    ''' </summary>
    Public Sub New()
        MyClass.New(NOMBRECAPA)
    End Sub

    Public Sub New(ByVal dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerCodigosPostales())
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerCodigosPostales(dt))
    End Sub

End Class
