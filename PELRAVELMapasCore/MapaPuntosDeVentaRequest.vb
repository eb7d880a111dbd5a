''' <summary>
''' Request passed to GetMapaPuntosDeVentaData by the manager's Load. BBDD starts empty, IdRed and
''' IDUNICO as Nothing, and the four filter lists empty.
''' </summary>
Public Class MapaPuntosDeVentaRequest
    Public Property BBDD As String = String.Empty

    Public Property IdRed As Integer? = Nothing

    Public Property IDUNICO As String = Nothing

    Public Property AreasManager As List(Of String) = New List(Of String)

    Public Property Zonas As List(Of String) = New List(Of String)

    Public Property Concesiones As List(Of String) = New List(Of String)

    Public Property PuntosDeVenta As List(Of String) = New List(Of String)

End Class
