''' <summary>
''' Pairs an integer radius with a color string; getColoresRadio returns lists of these.
''' </summary>
Public Class ColoresRadio_Model
    Public Property Radio As Integer
    Public Property Color As String
End Class
