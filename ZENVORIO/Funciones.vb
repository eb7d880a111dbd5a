' Holds module-level state for building query text: date bounds, period strings, flags and SQL
' fragment strings (select, group, where, from) that other code reads and sets.
' ComprobarModelosUsuario reads the company's model-rename rows and turns each into an UPDATE
' against the temporary table #datosD. It stores the combined batch in UserInfo.strUpdateModelos
' for later execution.
Option Strict Off
Option Explicit On
Imports DevExpress.XtraPivotGrid
Imports NorraNix
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraMap
Imports System.Drawing.Imaging
Imports System.Text
Imports DevExpress.XtraSpreadsheet.Utils
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base

Partial Module Funciones

    Dim FechaDesde As New NorraNix.Fecha
    Dim FechaHasta As New NorraNix.Fecha
    Dim strInicioActual As String = ""
    Dim strFinActual As String = ""
    Dim strInicioAnterior As String = ""
    Dim strFinAnterior As String = ""
    Dim strDia As String = ""
    Dim selAñoDesde As String
    Dim selAñoHasta As String
    Dim selMesDesde As Integer
    Dim selMesHasta As Integer
    Public isPrevisiones As Boolean = False
    Public cuboPobConGeotipoNivel1 As Boolean = False
    Public Tema As String = ""
    Public tempAñoMes As Integer
    Private tempAñoMesAcumulado As Integer


    ''' <summary>
    ''' Public query fragments hold state across calls, so their values depend on which code last
    ''' assigned them.
    ''' </summary>
    Public sqlcubo As String
    Public SelectG As String
    Public SelectM As String
    Public SelectT As String
    Public SelectTmapas As String
    Public SelectEfectividad As String
    Public SelectGPob2 As String
    Public WhereGPob2 As String
    Public GroupGPob2 As String
    Public SelectGPob As String
    Public GroupGPob As String
    Public sqlMapas As String
    Public GroupG As String
    Public GroupM As String
    Public GroupEfectividad As String
    Public Str_Acum As String
    Public Str_Acum2 As String
    Public sqlcubo_acum As String
    Public SelectG_Acum As String
    Public Var_Borrar As String
    Private selectDim As String = ""
    Private groupDim As String = ""
    Public FromG As String
    Public WhereG As String
    Public diasTranscurridos As Integer
    Public diasFaltan As Integer


    Public Sub ComprobarModelosUsuario()
        Dim Ds_SQL As New DataSet
        Dim SQL As New Text.StringBuilder

        ' Doubling single quotes keeps the company value inside the SQL literal, e.g. A'B becomes
        ' A''B.
        SQL.AppendFormat("SELECT * FROM [administracionOnline].[dbo].[usrdefmodelos] WHERE EMPRESA ='{0}'", Replace(UserInfo.Empresa, "'", "''"))
        Ds_SQL = WebDs.MyReader(SQL.ToString, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

        ' Cleared before the loop so that, with no rows, the property holds an empty string rather
        ' than an earlier batch.
        UserInfo.strUpdateModelos = String.Empty
        SQL.Clear()

        If Ds_SQL.Tables("Table").Rows.Count > 0 Then

            For i As Integer = 0 To Ds_SQL.Tables("Table").Rows.Count - 1

                ' Each row yields one statement, separated by the trailing space. For example,
                ' brand X, model A and new model B renames A to B for X. The batch only works in a
                ' session where #datosD exists.
                SQL.AppendFormat("UPDATE #datosD SET modelo='{0}' WHERE marca = '{1}' AND modelo = '{2}' ",
                                 Replace(Ds_SQL.Tables("Table").Rows(i).Item("MODELONEW").ToString, "'", "''"),
                                 Replace(Ds_SQL.Tables("Table").Rows(i).Item("MARCA").ToString, "'", "''"),
                                 Replace(Ds_SQL.Tables("Table").Rows(i).Item("MODELO").ToString, "'", "''"))

            Next

        End If
        UserInfo.strUpdateModelos = SQL.ToString
    End Sub

End Module
