''' <summary>
''' Request consumed by GetMapaRegionData; Regiones starts as an empty list, IdRed as Nothing.
''' </summary>
Public Class MapaRegionRequest
    Public Property BBDD As String = String.Empty

    Public Property IdRed As Integer? = Nothing

    Public Property IDUNICO As String = Nothing

    Public Property Regiones As List(Of String) = New List(Of String)

End Class
