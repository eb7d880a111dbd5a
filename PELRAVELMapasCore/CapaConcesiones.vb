Public Class CapaConcesiones
    Inherits CapaBase
    Const NOMBRECAPA As String = "CONCESIONES"


    ''' <summary>
    ''' Default name CONCESIONES. The table's rows go to VectorItemsLayerConcesiones.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerConcesiones(dt))
    End Sub

End Class
