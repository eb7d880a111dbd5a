''' <summary>
''' Pairs an integer Radio with a Color string; the two-argument constructor sets both properties
''' after chaining to the empty one.
''' </summary>
Public Class ColoresRadio_Model

    Public Property Radio As Integer
    Public Property Color As String

    Public Sub New()
    End Sub

    Public Sub New(radio As Integer, color As String)
        Me.New()
        Me.Radio = radio
        Me.Color = color
    End Sub
End Class
