Public Class MapaPuntosDeVentaDataManager
    Private _MapaPuntosDeVentaDT As DataTable
    Private _HttpManager As PELRAVEL_Base.HttpManager

    ''' <summary>
    ''' Shared instance built on first use. New is also public, so other instances can exist, each
    ''' with its own cached table.
    ''' </summary>
    Private Shared FInstance As MapaPuntosDeVentaDataManager = Nothing
    Public Shared ReadOnly Property Instance As MapaPuntosDeVentaDataManager
        Get
            If FInstance Is Nothing Then
                FInstance = New MapaPuntosDeVentaDataManager
            End If

            Return FInstance
        End Get
    End Property

    Public Sub New()
        'Inicio del objeto manejador HttpManager encargado de hacer llamadas a los servicios
        _HttpManager = PELRAVEL_Base.HttpManager.Instance
    End Sub

    ''' <summary>
    ''' With no request, the table from the previous call is reused, or Nothing if none was loaded.
    ''' The colour step runs on every call that passes a colorize model.
    ''' </summary>
    Public Function GetMapaPuntosDeVentaData(Optional request As MapaPuntosDeVentaRequest = Nothing, Optional colorize As ColorizeModel = Nothing) As DataTable
        'Si hemos pasado una request, ejecutamos el servicio
        If request IsNot Nothing Then
            _MapaPuntosDeVentaDT = _HttpManager.GetDataTable("AdministracionOnline/Mapas/getMapasPuntosDeVenta", request, True, Nothing)
        End If

        'Si tenemos datos coloreamos los datatable con la información que nos han pasado
        If _MapaPuntosDeVentaDT IsNot Nothing AndAlso colorize IsNot Nothing Then
            ' "IdPuntoVenta" is the key column handed over with the point of sale data.
            DataManagerHelper.ActualizarDatosSQL(_MapaPuntosDeVentaDT, colorize, "IdPuntoVenta")
        End If

        Return _MapaPuntosDeVentaDT
    End Function

End Class
