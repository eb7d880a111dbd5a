Imports System.Data.SqlClient
Imports System.Math
Imports System.Reflection.Emit
Imports System.Runtime.Remoting.Messaging
Imports System.Security.Cryptography
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base


Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds one SQL batch and runs it in a single call, so the temp tables #gcp, #v and
    ''' #selecTerr stay alive through every step. The batch replaces the current user's rows in
    ''' TasasGeotipos with sales per 10,000 people for each geotype, for the selected postcodes and
    ''' for the reference market. strDesde and strHasta are pasted in as written, so they must
    ''' already be SQL date literals, and sqlCpost must be a comma-separated list that IN accepts.
    ''' </summary>
    Public Shared Sub calcularTasasTerrAnalisis(strDesde As String, strHasta As String, sqlCpost As String)
        Dim sql = ""
        ' Adds up the population of the selected postcodes for each geotype.
        sql = sql & "SELECT geot, Sum(pob) AS pob INTO   #gcp FROM administracionOnline.dbo.GEOTIPO_CP "
        sql = sql & "where codpos in (" & sqlCpost & ") "
        sql = sql & "GROUP  BY geot "

        ' Counts sales per geotype whose date falls in the range, with both ends included. Only
        ' the four listed channels and rows with mmes above zero are counted.
        sql = sql & "SELECT v.GEOT, Count(*) AS ventas INTO  #v FROM   " & UserInfo.bbddVentas & ".dbo.Asignacion_Ventas v "
        sql = sql & "WHERE "
        sql = sql & "FECHA_VENTA between " & strDesde & " AND " & strHasta & " "
        sql = sql & " AND CP_VENTA in (" & sqlCpost & ") AND mmes>0 and canal in ('Particulares', 'Empresas', 'NIF', 'CIF') "
        sql = sql & "group by  v.GEOT "

        sql = sql & "SELECT g.NIVEL3              AS Geotipo, "
        sql = sql & "gcp.POB                 AS [Pob.Selec.], "
        sql = sql & "Isnull(v.VENTAS, 0)     AS [Ventas Selec.], "
        ' Rate per 10,000 inhabitants: 30 sales over 60,000 people give 5.0. Geotypes with no
        ' sales get 0 through the left join.
        sql = sql & "Isnull(v.VENTAS, 0) * 10000.0 / pob AS [Tasa Selec.] "
        sql = sql & "INTO   #selecTerr "
        sql = sql & "FROM   #gcp gcp "
        sql = sql & "LEFT JOIN #v v "
        sql = sql & "on gcp.GEOT = v.GEOT "
        sql = sql & "LEFT JOIN administracionOnline.dbo.geotipos g "
        sql = sql & "on gcp.GEOT=g.GEOCOD "

        ' The user's old rows are deleted before the insert, so running this again replaces the
        ' rows instead of adding to them.
        sql = sql & "delete from [" & UserInfo.bbddVentas & "].dbo.TasasGeotipos where  ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'"

        sql = sql & " insert into [" & UserInfo.bbddVentas & "].dbo.TasasGeotipos"
        sql = sql & " select '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, nac.descripcion_nivel3 as Geotipo, "
        sql = sql & " nac.ventas as [Ventas Mdo. Ref.], isnull([Ventas Selec.],0) as [Ventas Selec.],"
        sql = sql & " nac.poblacion as [Pob. Mdo. Ref.],isnull([Pob.Selec.],0) as [Pob.Selec.],"
        sql = sql & " round(nac.tasacompra,2) as [Tasa Mdo. Ref.],round(cast(isnull([Tasa Selec.],0) as float),2) AS [Tasa Selec.], "
        ' Percent gap between the two rates after each is rounded to 2 decimals: a reference of
        ' 4.00 and a selection of 5.00 give 25.00. A zero reference gives 0 if the selection is
        ' also zero, else 100.
        sql = sql & " Diferencia = case when (nac.tasacompra=0 and Isnull([Tasa Selec.], 0)=0) then 0 "
        sql = sql & " when nac.tasacompra=0 and Isnull([Tasa Selec.], 0)<>0 then 100 "
        sql = sql & " else Round(( ( Round(Cast(Isnull([Tasa Selec.], 0) AS FLOAT), 2) - Round(nac.tasacompra, 2) ) / Round(nac.tasacompra, 2) ) * 100.0, 2)"
        sql = sql & " End "
        ' Starting from the reference table keeps every reference geotype, and those missing from
        ' the selection get zeros. The collate clause makes the join compare both names under one
        ' collation.
        sql = sql & " from " & UserInfo.bbddVentas & ".dbo.TasaCompraNacional  nac left join #selecTerr sTerr"
        sql = sql & " ON nac.descripcion_nivel3 collate Modern_Spanish_CI_AS=sTerr.Geotipo "

        WebDs.MyReader(sql, False, "Pd37Gs5h", "", UserInfo.DataBase)

    End Sub
    ''' <summary>
    ''' Uses the same batch shape as calcularTasasTerrAnalisis, but both the reference and the
    ''' selected columns come from the selection's own sales. The selected columns are multiplied by
    ''' variacionVentasMarca, and diferencia is always 0.
    ''' </summary>
    Private Sub calcularTasasTerrSimulacion(strDesde As String, strHasta As String, sqlCpost As String)
        Dim sql = ""
        sql = sql & "SELECT geot, Sum(pob) AS pob INTO   #gcp FROM administracionOnline.dbo.GEOTIPO_CP "
        sql = sql & "where codpos in (" & sqlCpost & ") "
        sql = sql & "GROUP  BY geot "

        sql = sql & "SELECT v.GEOT, Count(*) AS ventas INTO  #v FROM   " & UserInfo.bbddVentas & ".dbo.Asignacion_Ventas v "
        sql = sql & "WHERE "
        ' Unlike the analysis, sales with a null or empty channel are counted too.
        sql = sql & "FECHA_VENTA between " & strDesde & " AND " & strHasta & " and (canal in ('Particulares', 'Empresas', 'NIF', 'CIF')  or canal is null or canal='') "
        sql = sql & " AND CP_VENTA in (" & sqlCpost & ") AND mmes>0"
        sql = sql & "group by  v.GEOT "

        sql = sql & "delete from [" & UserInfo.bbddVentas & "].dbo.TasasGeotipos where  ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' "

        sql = sql & " insert into [" & UserInfo.bbddVentas & "].dbo.TasasGeotipos "

        sql = sql & "SELECT '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, G.NIVEL3 as Geotipo, "
        sql = sql & "isnull(ventas,0) as [Ventas Mdo. Ref.], "
        ' The decimal comma is replaced with a point so the factor reads as a SQL number in
        ' locales that write it as 1,2.
        sql = sql & "isnull(ventas * CAST(" & variacionVentasMarca.ToString.Replace(",", ".") & " AS DOUBLE PRECISION),0) as [Ventas Selec.], "
        sql = sql & " gcp.POB as [Pob.Selec.], "
        sql = sql & " gcp.POB as [Pob.Mdo. Ref.], "
        sql = sql & " round(isnull((ventas * 10000.0 / pob) ,0),2) AS [Mdo. Ref.], "
        ' With 50 sales over 100,000 people and a factor of 1.2, the reference rate is 5.00 and
        ' the selected rate 6.00.
        sql = sql & " round(isnull((ventas * 10000.0 / pob) * CAST(" & variacionVentasMarca.ToString.Replace(",", ".") & " AS DOUBLE PRECISION),0),2) AS [Tasa Selecc.], "
        sql = sql & " 0 as diferencia "
        sql = sql & "FROM   #gcp gcp LEFT JOIN #v v on gcp.GEOT = v.GEOT "
        ' This inner join drops geotypes that are not in geotipos, which the analysis batch does
        ' not do.
        sql = sql & "INNER JOIN administracionOnline.dbo.geotipos g on g.GEOCOD = gcp.GEOT "

        WebDs.MyReader(sql, False, "Pd37Gs5h", "", UserInfo.DataBase)

    End Sub



End Class
