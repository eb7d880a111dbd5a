' Supplies region map data, fetched from the remote service through the shared HttpManager and
' held on one shared instance. The last fetched table is cached, so later calls without a request
' return it, recoloured if a colour model is given.
Imports PELRAVEL_Base

Public Class MapaRegionesDataManager

#Region "Campos Privados"
    Private _MapaRegionDT As DataTable
    Private _HttpManager As HttpManager
    Private Shared FInstance As MapaRegionesDataManager = Nothing

#End Region
#Region "Constructores Públicos"
    Public Sub New()
        _HttpManager = HttpManager.Instance
    End Sub

#End Region
#Region "Propiedades Públicas"
    Public Overloads Shared ReadOnly Property Instance() As MapaRegionesDataManager
        Get
            If FInstance Is Nothing Then FInstance = New MapaRegionesDataManager
            Return FInstance
        End Get
    End Property

#End Region
#Region "Métodos Públicos"

    Public Function GetMapaRegionData(Optional request As MapaRegionRequest = Nothing, Optional colorize As ColorizeModel = Nothing) As DataTable
        ' Only a non-null request triggers a new fetch; otherwise the previous table, or Nothing
        ' before any fetch, is reused.
        If request IsNot Nothing Then
            _MapaRegionDT = _HttpManager.GetDataTable("AdministracionOnline/Mapas/getMapasRegiones", request, True, Nothing)
        End If

        If _MapaRegionDT IsNot Nothing AndAlso colorize IsNot Nothing Then

            DataManagerHelper.ActualizarDatosSQL(_MapaRegionDT, colorize, "IdRegion")

        End If

        Return _MapaRegionDT

    End Function
#End Region
End Class
