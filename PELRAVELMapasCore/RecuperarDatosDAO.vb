' Fetches sorted lookup lists for brands, markets, segments and subsegments, each as a DataTable
' from a fixed SQL query run through the inherited getDataTable. The three segmentation queries
' read only rows whose ID_SEG is 0, and all lists except segments are de-duplicated with DISTINCT.
Imports PELRAVEL_Base

Public Class RecuperarDatosDAO
    Inherits SqlBase
    ''' <summary>
    ''' Each query names its database and schema in full, so it does not depend on the connection's
    ''' default database.
    ''' </summary>
    Private Const SELECTMARCAS As String = "Select distinct marca from [galvalia_2012].dbo.datos order by marca"
    Private Const SELECTMERCADOS As String = "SELECT DISTINCT [MERCADO] FROM [galvalia_2012].[dbo].[Seg_Id_Segmentaciones] si WHERE si.ID_SEG = 0 ORDER BY si.MERCADO "
    Private Const SELECTSEGMENTOS As String = "SELECT SEG FROM [galvalia_2012].dbo.Seg_Segmentaciones ss WHERE ss.ID_SEG = 0 ORDER BY ss.SEG "
    Private Const SELECTSUBSEGMENTOS As String = "SELECT DISTINCT [SUBSEG] FROM [galvalia_2012].[dbo].[Subseg_Segmentaciones] ss WHERE ss.ID_SEG = 0 ORDER BY ss.SUBSEG"
    Public Sub New()
        MyBase.New()
    End Sub
    Public Function getMarcas() As DataTable
        Try
            Return MyBase.getDataTable(SELECTMARCAS, "Table", False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getMercados() As DataTable
        Try
            Return MyBase.getDataTable(SELECTMERCADOS, "Table", False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getSegmentos() As DataTable
        Try
            Return MyBase.getDataTable(SELECTSEGMENTOS, "Table", False)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getSubSegmentos() As DataTable
        Try
            Return MyBase.getDataTable(SELECTSUBSEGMENTOS, "Table", False)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
