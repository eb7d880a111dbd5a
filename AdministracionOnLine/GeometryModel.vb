''' <summary>
''' Empty model with only a parameterless constructor; it holds no data and no behaviour.
''' </summary>
Public Class GeometryModel

    Public Sub New()
    End Sub
End Class
