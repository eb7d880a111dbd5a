' Reads segmentation records for a brand from a database whose name is spliced into each query at
' call time. The official lookup takes the brand's row in SegmentacionOficial_Empresa and reads
' its second column as a segmentation id. The model variant passes that id to getSegmentacion,
' which loads the Segmentaciones row and maps it to a Segmentacion. Missing rows give -1 or
' Nothing, and exceptions are rethrown unchanged.
Imports PELRAVEL_Base

Public Class SegmentacionDAO
    Inherits SqlBase

    Private SELECT_SEGMENTACION_OFICIAL As String = "Select * from [@BBDD].[dbo].[SegmentacionOficial_Empresa] " & _
                                     " where empresa=@Marca"


    Private SELECT_SEGMENTACION As String = "Select * from [@BBDD].[dbo].[Segmentaciones] " & _
                                                         " where ID_SEG=@idSeg"

    Public Function getSegmentacionOficial(ByVal dataBase As String, ByVal marca As String) As Integer

        Try
            Dim dtSegOficial As DataTable = getDataTable(SELECT_SEGMENTACION_OFICIAL.Replace("@BBDD", dataBase), {"Marca"}, {marca})

            If dtSegOficial.Rows.Count = 0 Then Return -1

            ' The id is read by column position 1, so it depends on the table's column order: for
            ' a row (X, 7), this returns 7.
            Return dtSegOficial(0)(1)
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function getSegmentacionOficialModel(ByVal dataBase As String, ByVal marca As String) As Segmentacion

        Try
            Dim dtSegOficial As DataTable = getDataTable(SELECT_SEGMENTACION_OFICIAL.Replace("@BBDD", dataBase), {"Marca"}, {marca})

            If dtSegOficial.Rows.Count = 0 Then Return Nothing

            Return getSegmentacion(dataBase, dtSegOficial(0)(1))
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function getSegmentacion(ByVal dataBase As String, ByVal idSeg As Integer) As Segmentacion

        Try

            Dim dtSegOficial As DataTable = getDataTable(SELECT_SEGMENTACION.Replace("@BBDD", dataBase), {"idSeg"}, {CStr(idSeg)})

            If dtSegOficial.Rows.Count = 0 Then Return Nothing

            ' If several rows share the id, only the first mapped row is returned.
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Segmentacion)(dtSegOficial)(0)
        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
