''' <summary>
''' Request parameters BBDD, IdRed, IDUNICO and EMPRESA; the AreasManager list starts empty rather
''' than Nothing.
''' </summary>
Public Class MapaAreaManagerRequest

    Public Property BBDD As String = String.Empty

    Public Property IdRed As Integer? = Nothing

    Public Property IDUNICO As String = Nothing

    Public Property EMPRESA As String = String.Empty

    Public Property AreasManager As List(Of String) = New List(Of String)
End Class
