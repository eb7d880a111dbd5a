''' <summary>
''' Signals that a shape object has no vector layer; the parameterless constructor supplies a
''' default Spanish message, and the others pass through.
''' </summary>
Public Class VectorLayerNotFoundException
    Inherits Exception
    Public Sub New()
        Me.New("No hay ninguna capa vectorial en el objeto shape")
    End Sub

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
