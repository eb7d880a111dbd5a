''' <summary>
''' Request consumed by GetMapaZonasData; IdArma, IdRed and IDUNICO start as Nothing, while
''' AreasManager and Zonas start as empty lists.
''' </summary>
Public Class MapaZonaRequest
    Public Property BBDD As String = String.Empty

    Public Property IdRed As Integer? = Nothing

    Public Property IDUNICO As String = Nothing

    Public Property IdArma As String = Nothing
    Public Property AreasManager As List(Of String) = New List(Of String)

    Public Property Zonas As List(Of String) = New List(Of String)

End Class
