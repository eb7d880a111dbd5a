''' <summary>
''' Clase para guardar la solicitud del MapaConcesion
''' </summary>
Public Class MapaConcesionRequest
    ''' <summary>
    ''' Base De datos
    ''' </summary>
    Public Property BBDD() As String = String.Empty
    ''' <summary>
    ''' Identificación de la red a la que pertenece la concesión. 
    ''' </summary>
    ''' <remarks>
    ''' A futuro algunas concesiones pueden pertenecer a dos redes a la vez, en tal caso dejaríamos elegir la red.
    ''' </remarks>
    Public Property IdRed() As Integer? = Nothing

    ''' <summary>
    ''' Defaults to Nothing, while BBDD starts as an empty string, so callers must handle both forms
    ''' when checking for a missing value.
    ''' </summary>
    Public Property IDUNICO() As String = Nothing

    ''' <summary>
    ''' Each filter list starts empty rather than Nothing, so it can be enumerated or added to
    ''' without a null check unless a caller assigns Nothing.
    ''' </summary>
    Public Property AreasManager() As List(Of String) = New List(Of String)

    Public Property Zonas() As List(Of String) = New List(Of String)

    Public Property Concesiones() As List(Of String) = New List(Of String)

End Class
''' <summary>
''' Clase para guardar la solicitud d los puntos de Venta
''' </summary>
Public Class MapaPuntosDeVentaRequest
    ''' <summary>
    ''' Base De datos
    ''' </summary>
    Public Property BBDD() As String = String.Empty

    ''' <summary>
    ''' Identificación de la red a la que pertenece la concesión. 
    ''' </summary>
    ''' <remarks>
    ''' A futuro algunas concesiones pueden pertenecer a dos redes a la vez, en tal caso dejaríamos elegir la red.
    ''' </remarks>
    Public Property IdRed() As Integer? = Nothing

    Public Property IDUNICO() As String = Nothing

    Public Property AreasManager() As List(Of String) = New List(Of String)

    Public Property Zonas() As List(Of String) = New List(Of String)

    Public Property Concesiones() As List(Of String) = New List(Of String)

    Public Property PuntosDeVenta() As List(Of String) = New List(Of String)
End Class
''' <summary>
''' Clase para guardar la solicitud del mapa de zonas
''' </summary>
Public Class MapaZonaRequest
    ''' <summary>
    ''' Base De datos
    ''' </summary>
    Public Property BBDD() As String = String.Empty

    ''' <summary>
    ''' Identificación de la red a la que pertenece la concesión. 
    ''' </summary>
    ''' <remarks>
    ''' A futuro algunas concesiones pueden pertenecer a dos redes a la vez, en tal caso dejaríamos elegir la red.
    ''' </remarks>
    Public Property IdRed() As Integer? = Nothing

    Public Property IDUNICO() As String = Nothing

    Public Property IdArma() As String = Nothing

    Public Property AreasManager() As List(Of String) = New List(Of String)

    Public Property Zonas() As List(Of String) = New List(Of String)

End Class


''' <summary>
''' Clase para guardar la solicitud del mapa de regiones
''' </summary>
Public Class MapaRegionRequest
    ''' <summary>
    ''' Base De datos
    ''' </summary>
    Public Property BBDD() As String = String.Empty

    ''' <summary>
    ''' Identificación de la red a la que pertenece la concesión. 
    ''' </summary>
    ''' <remarks>
    ''' A futuro algunas concesiones pueden pertenecer a dos redes a la vez, en tal caso dejaríamos elegir la red.
    ''' </remarks>
    Public Property IdRed() As Integer? = Nothing

    Public Property IDUNICO() As String = Nothing

    Public Property Regiones() As List(Of String) = New List(Of String)

End Class

''' <summary>
'''Solicitud para mapa de Provincias
''' </summary>
Public Class MapaProvinciaRequest
    ''' <summary>
    ''' Unlike the other map requests, this one carries the user id, password and product along with
    ''' the database. All of them start as empty strings.
    ''' </summary>
    Public Property BBDD() As String = String.Empty
    Public Property IdUser() As String = String.Empty
    Public Property PassUser() As String = String.Empty
    Public Property Product() As String = String.Empty
    Public Property IdProvincias() As List(Of String) = New List(Of String)
End Class

''' <summary>
''' Same shape as MapaZonaRequest without Zonas but with EMPRESA. EMPRESA defaults to an empty
''' string, while IDUNICO and IdArma default to Nothing.
''' </summary>
Public Class MapaAreaManagerRequest
    Public Property BBDD() As String = String.Empty

    Public Property IdRed() As Integer? = Nothing

    Public Property IDUNICO() As String = Nothing

    Public Property IdArma() As String = Nothing

    Public Property EMPRESA() As String = String.Empty

    Public Property AreasManager() As List(Of String) = New List(Of String)

End Class

Public Class MapaMunicipiosRequest
    ''' <summary>
    ''' Public fields, not properties. IdUnico has no initializer, so it is Nothing until set, like
    ''' the name filters below.
    ''' </summary>
    Public IdUnico As String
    Public NombreMercado As String = Nothing
    Public NombreSegmento As String = Nothing
    Public NombreSubSegmento As String = Nothing
    Public NombreMarca As String = Nothing
    Public NombreProvincia As String = Nothing
End Class

Public Class MapaCodigoPostalRequest
    ''' <summary>
    ''' Stays Nothing until assigned, unlike the list properties of the other requests, so code
    ''' reading it must check for Nothing before enumerating.
    ''' </summary>
    Public CodigosPostales As List(Of String)
End Class
