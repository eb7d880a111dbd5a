Imports System.Data.SqlClient
Imports PELRAVEL
Imports PELRAVEL.Declaraciones
''' <summary>
''' Reads the distinct brand, market, segment and subsegment lists used for filtering; each getter
''' returns the first table of the result, sorted by the listed column.
''' </summary>
Public Class RecuperarDatos_DAO

#Region "Constantes"

    Private Const SELECTMARCAS As String = " SELECT DISTINCT MARCA " & _
                                           " FROM   [administracionOnline].[dbo].[usrDatosMapas] " & _
                                           " WHERE  IDUNICO = @IdUnico " & _
                                           " ORDER  BY MARCA "

    ''' <summary>
    ''' No filter here: every brand found in datos.
    ''' </summary>
    Private Const SELECTMARCAS_DATOS As String = " SELECT DISTINCT MARCA " & _
                                              " FROM   datos " & _
                                              " ORDER  BY MARCA "

    ''' <summary>
    ''' Same shape as SELECTMARCAS: one row per distinct market, limited to rows whose IDUNICO
    ''' equals the substituted literal.
    ''' </summary>
    Private Const SELECTMERCADOS As String = " SELECT DISTINCT MERCADO " & _
                                               " FROM   [administracionOnline].[dbo].[usrDatosMapas] " & _
                                               " WHERE  IDUNICO = @IdUnico " & _
                                               " ORDER  BY MERCADO "

    ''' <summary>
    ''' The _SEG variants read seg_id_segmentaciones by ID_SEG instead of usrDatosMapas by IDUNICO.
    ''' </summary>
    Private Const SELECTMERCADOS_SEG As String = " SELECT DISTINCT MERCADO " & _
                                          " FROM  seg_id_segmentaciones " & _
                                          " WHERE  ID_SEG = @IdSeg " & _
                                          " ORDER  BY MERCADO "


    ''' <summary>
    ''' DISTINCT together with ORDER BY yields each SEG value once, in ascending order.
    ''' </summary>
    Private Const SELECTSEGMENTOS As String = " SELECT DISTINCT SEG " & _
                                               " FROM   [administracionOnline].[dbo].[usrDatosMapas] " & _
                                               " WHERE  IDUNICO = @IdUnico " & _
                                               " ORDER  BY SEG "

    Private Const SELECTSEGMENTOS_SEG As String = " SELECT DISTINCT SEG " & _
                                           " FROM   seg_id_segmentaciones " & _
                                           " WHERE  ID_SEG = @IdSeg " & _
                                           " ORDER  BY SEG "

    Private Const SELECTSUBSEGMENTOS As String = " SELECT DISTINCT SUBSEG " & _
                                                  " FROM   [administracionOnline].[dbo].[usrDatosMapas] " & _
                                                  " WHERE  IDUNICO = @IdUnico " & _
                                                  " ORDER  BY SUBSEG "

    Private Const SELECTSUBSEGMENTOS_SEG As String = " SELECT DISTINCT SUBSEG " & _
                                          " FROM   seg_id_segmentaciones " & _
                                          " WHERE  ID_SEG = @IdSeg " & _
                                          " ORDER  BY SUBSEG "


    Private Const SELECTTODO As String = " SELECT 'TODO' "

#End Region

#Region "Funciones publicas"

    ''' <summary>
    ''' Builds the final SQL text, runs it with the shared database setting from
    ''' Declaraciones.UserInfo.DataBase, and hands back only Tables(0) of the returned set, with the
    ''' single column MARCA.
    ''' </summary>
    Public Function getMarcas(ByVal IdUnico As String) As DataTable
        Try
            ' Nothing becomes an empty literal and single quotes are doubled, so a'b is sent as
            ' 'a''b' and the quote stays part of the value.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTMARCAS.Replace("@IdUnico", String.Format("'{0}'", If(IdUnico, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            ' Connection and SQL errors reach the caller unchanged, with the original stack trace.
            Throw
        End Try
    End Function

    Public Function getMarcas_Datos() As DataTable
        Try
            ' No token to fill, so the constant goes to MyReader as it stands; unlike getMarcas,
            ' the result does not depend on any caller input.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTMARCAS_DATOS, True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the MERCADO column for one IdUnico, built and read the same way as getMarcas.
    ''' </summary>
    Public Function getMercados(ByVal IdUnico As String) As DataTable
        Try
            ' An IdUnico of O'Neil arrives in the WHERE clause as 'O''Neil', and Nothing arrives
            ' as two adjacent quotes.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTMERCADOS.Replace("@IdUnico", String.Format("'{0}'", If(IdUnico, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reads seg_id_segmentaciones filtered by ID_SEG, not usrDatosMapas, so the IdSeg value comes
    ''' from a different key space than IdUnico.
    ''' </summary>
    Public Function getMercados_Seg(ByVal IdSeg As String) As DataTable
        Try
            ' The value is always wrapped in quotes, so an IdSeg of 7 produces WHERE ID_SEG = '7'
            ' and is compared as a string literal.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTMERCADOS_SEG.Replace("@IdSeg", String.Format("'{0}'", If(IdSeg, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getSegmentos(ByVal IdUnico As String) As DataTable
        Try
            ' The replacement targets @IdUnico, which SELECTSEGMENTOS contains; the returned table
            ' has one SEG column.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTSEGMENTOS.Replace("@IdUnico", String.Format("'{0}'", If(IdUnico, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getSegmentos_Seg(ByVal IdSeg As String) As DataTable
        Try
            ' Same substitution as getMercados_Seg, applied to the segment query, so the result
            ' lists SEG values for that ID_SEG.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTSEGMENTOS_SEG.Replace("@IdSeg", String.Format("'{0}'", If(IdSeg, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getSubSegmentos(ByVal IdUnico As String) As DataTable
        Try
            ' The single-quote doubling must run before String.Format adds the outer quotes;
            ' reversing the order would double the outer quotes too.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTSUBSEGMENTOS.Replace("@IdUnico", String.Format("'{0}'", If(IdUnico, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getSubSegmentos_Seg(ByVal IdSeg As String) As DataTable
        Try
            ' Returns distinct SUBSEG values for the given ID_SEG, first table only.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTSUBSEGMENTOS_SEG.Replace("@IdSeg", String.Format("'{0}'", If(IdSeg, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getTodo(ByVal IdUnico As String) As DataTable
        Try
            ' SELECTTODO has no @IdUnico, so the Replace finds nothing to change and IdUnico has
            ' no effect; every call sends identical SQL.
            Return PELRAVEL_Base.WebDs.MyReader(SELECTTODO.Replace("@IdUnico", String.Format("'{0}'", If(IdUnico, "").Replace("'", "''"))), True, "YOUR_PASSWORD_HERE", "Table", Declaraciones.UserInfo.DataBase).Tables(0)
        Catch ex As Exception
            ' As in the other getters, the catch adds nothing, so callers receive whatever
            ' MyReader or the Tables(0) lookup throws.
            Throw
        End Try
    End Function

#End Region

End Class
