''' <summary>
''' Four strings set together by the full constructor, or left Nothing by the empty one.
''' </summary>
Public Class ModelMapas
    Public Sub New()

    End Sub

    Public Sub New(Mercado As String, Seg As String, SubSeg As String, Marca As String)
        Me.Mercado = Mercado
        Me.Seg = Seg
        Me.SubSeg = SubSeg
        Me.Marca = Marca
    End Sub

    Public Property Mercado As String

    Public Property Seg As String

    Public Property SubSeg As String

    Public Property Marca As String

End Class
