''' <summary>
''' Signals that the Map control holds no map layers; the parameterless constructor supplies a
''' default Spanish message, and the others pass through.
''' </summary>
Public Class MapLayerNotFoundException
    Inherits Exception
    Public Sub New()
        Me.New("No hay capas de mapas en el control Map")
    End Sub

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
