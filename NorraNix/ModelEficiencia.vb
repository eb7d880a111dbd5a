''' <summary>
''' Wraps a single Eficiencia string value.
''' </summary>
Public Class ModelEficiencia
    Public Sub New()

    End Sub

    Public Sub New(Eficiencia As String)
        Me.Eficiencia = Eficiencia
    End Sub

    Public Property Eficiencia As String
End Class
