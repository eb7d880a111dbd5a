''' <summary>
''' Signals a missing Map control instance; the parameterless constructor supplies a default Spanish
''' message, and the others pass through to Exception.
''' </summary>
Public Class MapInstanceNotFoundException
    Inherits Exception
    Public Sub New()
        Me.New("La instancia del control Map es null")
    End Sub

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
