' Fetches postal-code map data from the remote service through the shared HttpManager and keeps
' the last result on one shared instance so later calls can reuse it. A call with a request
' refreshes the cached table, and a call with only a colour model recolours whatever was fetched
' before.
Imports PELRAVEL_Base

Public Class MapaCodigosPostalesDataManager

#Region "Campos Privados"
    Private _MapaCodigosPostalesDT As DataTable
    Private _HttpManager As HttpManager
    Private Shared FInstance As MapaCodigosPostalesDataManager = Nothing

#End Region
#Region "Constructores Públicos"
    Public Sub New()
        _HttpManager = HttpManager.Instance
    End Sub

#End Region
#Region "Propiedades Públicas"
    Public Overloads Shared ReadOnly Property Instance() As MapaCodigosPostalesDataManager
        Get
            If FInstance Is Nothing Then FInstance = New MapaCodigosPostalesDataManager
            Return FInstance
        End Get
    End Property

#End Region
#Region "Métodos Públicos"

    Public Function GetMapaCodigosPostalesData(Optional request As MapaCodigoPostalRequest = Nothing, Optional colorize As ColorizeModel = Nothing) As DataTable
        If request IsNot Nothing Then
            _MapaCodigosPostalesDT = _HttpManager.GetDataTable("AdministracionOnline/Mapas/getMapasCodigosPostales", request, True, Nothing)
        End If

        ' Before any request the table is Nothing, so colouring is skipped and Nothing is
        ' returned; "COD_POSTAL" is the column name handed to ActualizarDatosSQL for this map.
        If _MapaCodigosPostalesDT IsNot Nothing AndAlso colorize IsNot Nothing Then
            DataManagerHelper.ActualizarDatosSQL(_MapaCodigosPostalesDT, colorize, "COD_POSTAL")
        End If

        Return _MapaCodigosPostalesDT
    End Function

#End Region
End Class
