''' <summary>
''' One named colour of a palette ("Color_0" to "Color_8").
''' </summary>
Public Class Paleta_Model
    Public Property Nombre As String
    Public Property Color As Color

    Public Sub New(nombre As String, color As Color)
        Me.Nombre = nombre
        Me.Color = color
    End Sub
End Class
