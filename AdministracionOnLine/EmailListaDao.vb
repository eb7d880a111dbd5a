Imports PELRAVEL_Base

Public Class EmailListaDAO
    Inherits SqlBase

#Region "CONSTANTES"
    ''' <summary>
    ''' The USE statement switches database, but the table is named by its full three-part name, so
    ''' the rows come from administracionOnline regardless. At most 1000 rows are returned, and all
    ''' of them share the single IdReport being filtered, so the ORDER BY leaves their relative
    ''' order unspecified.
    ''' </summary>
    Private Const SELECT_EMAILS_BY_IDREPORT As String = " USE [galvalia_2012] 
                                            SELECT TOP (1000) [IdReport],
                                                              [Contacto],
                                                              [Email],
                                                              [Asunto],
                                                              [Mensaje]
                                            FROM   [administracionOnline].[dbo].[EmailLista]
                                            WHERE IdReport = @IdReport
                                            ORDER  BY IdReport ASC "

#End Region

    Friend Function GetListaCorreo(idReport As Integer) As DataTable
        Try
            ' The integer id is sent as text in a value array matched to the name IdReport, which
            ' the query reads as @IdReport; a bare Throw keeps the original stack trace after
            ' logging.
            Return getDataTable(SELECT_EMAILS_BY_IDREPORT, {"IdReport"}, {CStr(idReport)})
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Throw
        End Try
    End Function

End Class
