Imports PELRAVEL_Base

Public Class CanalSubcanalDAO
    Inherits SqlBase

#Region "CONSTANTES"
    Private Const SELECT_ALL As String = "SELECT PRODUCT, CANAL, DESGSUBCANAL, SUBCANAL, RENTING  FROM [administracionOnline].[dbo].[CANAL_SUBCANAL] "
#End Region

    ''' <summary>
    ''' Returns every CANAL_SUBCANAL row unfiltered and without ORDER BY, so row order is not
    ''' guaranteed; any failure is logged by message and rethrown.
    ''' </summary>
    Public Function getCanalesSubcanales() As DataTable
        Try
            Return getDataTable(SELECT_ALL)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Throw
        End Try
    End Function
End Class
