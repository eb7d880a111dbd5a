Public Class MapaAreasManagerDataManager
    Private _MapaAreaManagerDT As DataTable
    Private _HttpManager As PELRAVEL_Base.HttpManager

    ''' <summary>
    ''' Shared instance built on first use. New is also public, so other instances can exist, each
    ''' with its own cached table.
    ''' </summary>
    Private Shared FInstance As MapaAreasManagerDataManager = Nothing
    Public Shared ReadOnly Property Instance As MapaAreasManagerDataManager
        Get
            If FInstance Is Nothing Then
                FInstance = New MapaAreasManagerDataManager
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
    Public Function GetMapaRegionData(Optional request As MapaAreaManagerRequest = Nothing, Optional colorize As ColorizeModel = Nothing) As DataTable
        'Si hemos pasado una request, ejecutamos el servicio
        If request IsNot Nothing Then
            _MapaAreaManagerDT = _HttpManager.GetDataTable("AdministracionOnline/Mapas/getMapasAreasManager", request, True, Nothing)
        End If

        'Si tenemos datos coloreamos los datatable con la información que nos han pasado
        If _MapaAreaManagerDT IsNot Nothing AndAlso colorize IsNot Nothing Then
            ' "IdArMa" is the key column handed over with the area data.
            DataManagerHelper.ActualizarDatosSQL(_MapaAreaManagerDT, colorize, "IdArMa")
        End If

        Return _MapaAreaManagerDT
    End Function

End Class
