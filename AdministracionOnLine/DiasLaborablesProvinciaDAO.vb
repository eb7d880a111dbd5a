Imports System.Data.SqlClient
Imports PELRAVEL_Base

''' <summary>
''' Reads the DiasLaborables calendar filtered by province, and there is no default province.
''' </summary>
Public Class DiasLaborablesProvinciaDAO
    Inherits SqlBase

#Region "Imports"

    ''' <summary>
    ''' The values array follows this order, ending with the province.
    ''' </summary>
    Private m_parameters As String() = {"Año", "Mes", "Dia", "Provincia"}

#End Region

#Region "Constantes"

    Private Const SELECT_DIASPASADOS As String = "   use [administracionOnline]    select COUNT(*) as dias    from DiasLaborables     where AÑO = @Año and MES = @Mes and DIA between 1 and @Dia    and LABORABLE = 1 and PROVINCIA = @Provincia "

#End Region

#Region "Propiedades"
#End Region

#Region "Selects"

    Public Function selectDiasPasadosLaborablesEnMes(fecha As String, incluirDia As Boolean, provincia As String) As Integer
        Dim datos As New DataTable
        Try

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            ' When incluirDia is False the bound drops by one, so the given day is left out:
            ' 20240315 counts days 1 to 14, and on the 1st the bound becomes 0, giving 0.
            Dim values() As Object = {año, mes, If(incluirDia, dia, CStr(CInt(dia) - 1)), provincia}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            ' Values follow m_parameters order, so the Dia parameter gets the adjusted bound, not
            ' always the day of fecha.
            datos = getDataTable(SELECT_DIASPASADOS, m_parameters, values, sqlDbTypes, "Table", False, Nothing)
            ' Example: 10 working days up to and including the given day returns 10.
            If incluirDia Then
                Return Int32.Parse(datos.Rows(0).Item(0))
            Else
                Return datos.Rows(0).Item(0)
            End If
        Catch ex As Exception
            ' The logged query keeps its @ placeholders, so the next line adds the raw fecha to
            ' show the input.
            LoggerHelper.Error(SELECT_DIASPASADOS)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
    End Function

#End Region

#Region "Insert"

#End Region

#Region "Update"

#End Region

End Class
