''' <summary>
''' Concession map request: the AreasManager, Zonas and Concesiones filters start as empty lists,
''' IdRed and IDUNICO as Nothing.
''' </summary>
Public Class MapaConcesionRequest
    Public Property BBDD As String = String.Empty

    Public Property IdRed As Integer? = Nothing

    Public Property IDUNICO As String = Nothing
    Public Property AreasManager As List(Of String) = New List(Of String)

    Public Property Zonas As List(Of String) = New List(Of String)

    Public Property Concesiones As List(Of String) = New List(Of String)

End Class
