''' <summary>
''' Carries an identifier and name filters for postal-code queries. The filters start as Nothing, so
''' an unset filter stays distinct from an empty one.
''' </summary>
Public Class CodigosPostalesRequest
    Public IdUnico As String
    Public NombreMercado As String = Nothing
    Public NombreSegmento As String = Nothing
    Public NombreSubSegmento As String = Nothing
    Public NombreMarca As String = Nothing
    Public NombreProvincia As String = Nothing
    Public NombreMunicipio As String = Nothing

End Class
