''' <summary>
''' Municipality map filters as public string fields, each Nothing until set.
''' </summary>
Public Class MapaMunicipiosRequest
    Public IdUnico As String
    Public NombreMercado As String = Nothing

    Public NombreSegmento As String = Nothing

    Public NombreSubSegmento As String = Nothing

    Public NombreMarca As String = Nothing

    Public NombreProvincia As String = Nothing
End Class
