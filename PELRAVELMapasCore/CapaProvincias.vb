''' <summary>
''' Builds the PROVINCIA layer, or one given another name, over an empty VectorItemsLayerProvincias
''' labelled with "{Etiqueta}".
''' </summary>
Public Class CapaProvincias
    Inherits CapaBase
    Const NOMBRECAPA As String = "PROVINCIA"


    Public Sub New()
        MyClass.New(NOMBRECAPA)
    End Sub


    Public Sub New(ByVal nombreCapa As String)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerProvincias())
    End Sub


End Class
