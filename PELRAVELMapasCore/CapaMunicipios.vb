''' <summary>
''' Builds the MUNICIPIOS layer, or one given another name, passing CapaBase the "{Etiqueta}" label
''' pattern and a VectorItemsLayerMunicipios that is created empty or from a DataTable.
''' </summary>
Public Class CapaMunicipios
    Inherits CapaBase
    Const NOMBRECAPA As String = "MUNICIPIOS"


    Public Sub New()
        MyClass.New(NOMBRECAPA)
    End Sub

    Public Sub New(ByVal dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerMunicipios())
    End Sub


    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerMunicipios(dt))
    End Sub


End Class
