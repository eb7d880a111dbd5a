Imports BingMapsRESTToolkit
Imports PELRAVEL_Base

''' <summary>
''' Geocodes addresses through the Bing Maps REST service and returns only the first match as
''' latitude/longitude.
''' </summary>
Public Class BingHelper
    Public Const BINGKEY As String = "YOUR_BING_MAPS_KEY"

    ''' <summary>
    ''' Returns Nothing when the service sends no resources. The Try block has no return after its
    ''' Catch, so a failed call also ends in Nothing.
    ''' </summary>
    Public Shared Async Function getCoordenadasFromAddressAsync(address As String, Optional numResults As Integer = 1, Optional proxy As ClassProxy = Nothing) As Task(Of Coordinates_Model)
        'Ejecución del servicio de bing para obtener las coordenadas de una ubicación
        Dim request = New GeocodeRequest()
        request.Query = address
        request.IncludeIso2 = False
        request.IncludeNeighborhood = True
        request.MaxResults = numResults
        request.BingMapsKey = BINGKEY
        request.UserIp = "127.0.0.1"
        request.UserRegion = "ES"

        'Si se ha pasado información de proxy, la comprobamos para ver si tenemos que pasarle este dato al request
        If proxy IsNot Nothing AndAlso proxy.UsarProxy AndAlso proxy.IwebProxy IsNot Nothing Then
            request.proxy = proxy.IwebProxy
        End If

        'Recuperación de los datos del request
        Try
            ' Any error here, including a first resource that is not a Location, shows its message
            ' in a box and is not passed on.
            Dim response = Await request.Execute

            'Verificamos si la respuesta está vacía o no
            If response IsNot Nothing AndAlso
               response IsNot Nothing AndAlso
               response.ResourceSets IsNot Nothing AndAlso
               response.ResourceSets.Length > 0 AndAlso
               response.ResourceSets(0).Resources IsNot Nothing AndAlso
               response.ResourceSets(0).Resources.Length > 0 Then

                Dim coords = CType(response.ResourceSets(0).Resources(0), Location)

                ' Point.Coordinates holds latitude first and longitude second.
                Return New Coordinates_Model With {.Latitude = coords.Point.Coordinates(0), .Longitude = coords.Point.Coordinates(1)}
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

End Class
