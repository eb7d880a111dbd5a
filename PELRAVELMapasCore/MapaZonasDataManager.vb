' Provides zone map data in the same way as the other map managers. A shared instance fetches a
' table from the service when given a request, caches it, and applies colouring keyed on the
' "IdZona" column.
Imports PELRAVEL_Base

Public Class MapaZonasDataManager

#Region "Campos Privados"
    Private _MapaZonasDT As DataTable
    Private _HttpManager As HttpManager
    Private Shared FInstance As MapaZonasDataManager = Nothing

#End Region
#Region "Constructores Públicos"
    Public Sub New()
        _HttpManager = HttpManager.Instance
    End Sub

#End Region
#Region "Propiedades Públicas"
    Public Overloads Shared ReadOnly Property Instance() As MapaZonasDataManager
        Get
            ' The instance is created on the first access to Instance and reused by every later
            ' access.
            If FInstance Is Nothing Then FInstance = New MapaZonasDataManager
            Return FInstance
        End Get
    End Property

#End Region
#Region "Métodos Públicos"

    Public Function GetMapaZonasData(Optional request As MapaZonaRequest = Nothing, Optional colorize As ColorizeModel = Nothing) As DataTable
        If request IsNot Nothing Then
            _MapaZonasDT = _HttpManager.GetDataTable("AdministracionOnline/Mapas/getMapasZonas", request, True, Nothing)
        End If

        ' Colouring works on the cached table, so it also applies to a table fetched by an earlier
        ' call.
        If _MapaZonasDT IsNot Nothing AndAlso colorize IsNot Nothing Then
            DataManagerHelper.ActualizarDatosSQL(_MapaZonasDT, colorize, "IdZona")
        End If

        Return _MapaZonasDT
    End Function
#End Region
End Class
