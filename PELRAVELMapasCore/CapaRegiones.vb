''' <summary>
''' Builds the REGIONES layer, or one given another name, whose VectorItemsLayerRegiones is built
''' from a DataTable, labelled "{Etiqueta}".
''' </summary>
Public Class CapaRegiones
    Inherits CapaBase
    Const NOMBRECAPA As String = "REGIONES"


    Public Sub New(ByRef dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerRegiones(dt))
    End Sub


End Class
