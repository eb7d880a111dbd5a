Public Class CapaAreasManager
    Inherits CapaBase
    Const NOMBRECAPA As String = "AREASMANAGER"


    ''' <summary>
    ''' Default name AREASMANAGER. The table's rows go to VectorItemsLayerAreasManager.
    ''' </summary>
    Public Sub New(ByVal dt As DataTable)
        MyClass.New(NOMBRECAPA, dt)
    End Sub

    Public Sub New(ByVal nombreCapa As String, ByRef dt As DataTable)
        MyBase.New(nombreCapa, "{Etiqueta}", New VectorItemsLayerAreasManager(dt))
    End Sub

End Class
