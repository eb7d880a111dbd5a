Imports System.Text
Imports PELRAVEL_Base.WebDs
Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Procedimientos Propios"

#Region "Marketing Analytics Eficiencia PV por Cuotas"

    Private Sub calcularEficienciaPVCuotas(strDesde As String, strHasta As String, sqlCpost As String, id_red As Integer)

        Dim msReader As DataSet

        ' The market share is read from EficienciaRed for the user's brand and user id. The row
        ' tagged 'seleccion' is preferred, and the 'completo' row is read only when that query
        ' returns no rows.
        msReader = MyReader("Select MS from [" & UserInfo.bbddVentas & "].[dbo].[EficienciaRed] where marca='" & UserInfo.MarcaUsuario & "' and ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' and Seleccion='seleccion'", True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
        If msReader.Tables(0).Rows.Count = 0 Then
            msReader = MyReader("Select MS from [" & UserInfo.bbddVentas & "].[dbo].[EficienciaRed] where marca='" & UserInfo.MarcaUsuario & "' and ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' and Seleccion='completo'", True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
        End If
        ' Only the first row's first column is kept, in the form-level marketShare field that the
        ' SQL below embeds as text. If neither query returned a row, Rows(0) throws and nothing is
        ' sent to the database.
        marketShare = msReader.Tables(0).Rows(0).Item(0)

        ' Statements are only appended here, not executed. Nothing reaches the server until the
        ' final MyReader call, so a syntax error in any fragment stops the whole batch from
        ' compiling.
        Dim sb As New StringBuilder()

        ' 1.-PUNTOS DE VENTA COMPLETAMENTE PROPIOS QUE PUEDEN SER "INDEPENDIENTES" O "CAPTADOS"


        ' TABLA CON LOS CODIGOS POSTALES


        ' Tabla con los Puntos de Venta por concesion
        sb.Append("DELETE FROM [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' " & vbCrLf)
        ' An INSERT without a column list fills columns by position: ID_USUARIO first, then every
        ' column of puntosventa_Redes_7 in its declared order. Both tables must therefore keep
        ' matching column order.
        sb.Append("INSERT INTO [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        sb.Append("SELECT DISTINCT '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, " & vbCrLf)
        sb.Append("                * " & vbCrLf)
        sb.Append("FROM   (SELECT pv.* " & vbCrLf)
        sb.Append("        FROM   [" & UserInfo.DataBase & "].[dbo].[puntosventa_Redes_7] pv, " & vbCrLf)
        sb.Append("               [" & UserInfo.DataBase & "].[dbo].[Concesion_Redes_7] con " & vbCrLf)
        ' Selling points are kept only when they belong to this company and network, have a CP
        ' other than '0', do not have OPEN POINT in their name, and sit in a concession whose
        ' open_point flag is not 1. DISTINCT drops identical rows produced by the join.
        sb.Append("        WHERE  pv.empresa = '" & UserInfo.Empresa & "'" & vbCrLf)
        sb.Append("               AND pv.id_red = " & id_red & vbCrLf)
        sb.Append("               AND pv.CP <> '0' AND pv.IDZONA = con.IDZONA " & vbCrLf)
        sb.Append("               AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbCrLf)
        sb.Append("               AND con.open_point <> 1 " & vbCrLf)
        sb.Append("               AND con.empresa = '" & UserInfo.Empresa & "'" & vbCrLf)
        sb.Append("               AND con.id_red = " & id_red & vbCrLf)
        sb.Append("               AND con.idconcesion = pv.idconcesion) seleccion " & vbCrLf)


        ' #t holds each distinct CPOST of territorio_7 outside the three listed IDPROV values. It
        ' only filters the network's postal codes in the next statement and disappears when the
        ' batch ends.
        sb.Append("    SELECT DISTINCT CPOST INTO #t FROM administracionOnline.dbo.territorio_7 where IDPROV NOT IN ( '07', '35', '38' ) ")
        sb.Append(" " & vbCrLf)

        ' TABLA DE DISTANCIAS ENTRE LOS CENTROIDES DE LOS MUNICIPIOS CON LOS PUNTOS DE VENTA PROPIOS DE LA RED

        ' Categorizamos los tiempos de desplazamiento
        sb.Append("SELECT pot.cpost                                                          AS CODPOS, " & vbCrLf)
        ' For each postal code of network id_red that also appears in #t, two scalar functions
        ' return a CP_CONCE and a travel time. Both receive the user id, the same key under which
        ' the selling points were just reloaded, so this statement must stay after that insert.
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.Cppuntoventamascercano('" & TextoSql(UserInfo.IdUser) & "', pot.CPOST)     CP_CONCE, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.Tiempopuntoventamascercano('" & TextoSql(UserInfo.IdUser) & "', pot.CPOST) tiempo " & vbCrLf)
        sb.Append("INTO   #DISTANCIA_PUNTO_VENTA " & vbCrLf)
        ' The inner SELECT DISTINCT joined to the already distinct #t yields one row per postal
        ' code, so DistanciaPV_Tramos ends up with at most one band per CODPOS.
        sb.Append("FROM   (SELECT DISTINCT CPOST " & vbCrLf)
        sb.Append("        FROM   [galvalia_2012].dbo.red_redes_7 " & vbCrLf)
        sb.Append("        WHERE  ID_RED = " & id_red & ") pot, #t terr" & vbCrLf)
        sb.Append("WHERE  terr.CPOST = pot.CPOST " & vbCrLf)

        sb.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        sb.Append("INSERT INTO   [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos   " & vbCrLf)
        ' Rows are tagged 'Base', and the cuotas query further down reads only that tag for this
        ' user.
        sb.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, 'Base', CODPOS, " & vbCrLf)
        sb.Append("       CP_CONCE, " & vbCrLf)
        ' Times are floored into 5-unit bands labelled by their lower bound: 12.7 falls in band 10
        ' and 4.99 in band 0. Anything 55 or above, and any negative value, fails every WHEN and
        ' becomes 55 through ELSE.
        sb.Append("       tiempo = CASE " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 0 " & vbCrLf)
        sb.Append("                       AND tiempo < 5 THEN 0 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 5 " & vbCrLf)
        sb.Append("                       AND tiempo < 10 THEN 5 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 10 " & vbCrLf)
        sb.Append("                       AND tiempo < 15 THEN 10 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 15 " & vbCrLf)
        sb.Append("                       AND tiempo < 20 THEN 15 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 20 " & vbCrLf)
        sb.Append("                       AND tiempo < 25 THEN 20 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 25 " & vbCrLf)
        sb.Append("                       AND tiempo < 30 THEN 25 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 30 " & vbCrLf)
        sb.Append("                       AND tiempo < 35 THEN 30 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 35 " & vbCrLf)
        sb.Append("                       AND tiempo < 40 THEN 35 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 40 " & vbCrLf)
        sb.Append("                       AND tiempo < 45 THEN 40 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 45 " & vbCrLf)
        sb.Append("                       AND tiempo < 50 THEN 45 " & vbCrLf)
        sb.Append("                  WHEN tiempo >= 50 " & vbCrLf)
        sb.Append("                       AND tiempo < 55 THEN 50 " & vbCrLf)
        sb.Append("                  ELSE 55 " & vbCrLf)
        sb.Append("                END " & vbCrLf)
        sb.Append("FROM   #DISTANCIA_PUNTO_VENTA " & vbCrLf)
        ' Postal codes for which the function gave no time are dropped here, so they reach the
        ' cuotas table without a band.
        sb.Append("where tiempo Is Not null  " & vbCrLf)

        ' ---- CALCULAMOS LA EFICIENCIA DE LOS PUNTOS DE VENTA DE CADA RED A NIVEL MUNICIPAL ----

        ' Esta tabla tambien contiene el potencial de cada CP con el total de VENTAS del MERCADO (de los canales que se filtren), 
        ' y la cuota pv/marca también filtrando por marca
        sb.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.CP_Ventas_potencial_cuotas WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        ' This produces one row per postal code and municipality with market sales in the period.
        ' tot sums mmes over all brands, mar sums it over the user's brand only, and tie adds the
        ' travel band.
        sb.Append("INSERT INTO   [" & UserInfo.bbddVentas & "].dbo.CP_Ventas_potencial_cuotas " & vbCrLf)
        sb.Append("SELECT distinct  '" & TextoSql(UserInfo.IdUser) & "', " & vbCrLf)
        ' Postal codes without a band in DistanciaPV_Tramos get 100, a value outside the 0–55
        ' bands, which keeps them apart from every real band.
        sb.Append("       case when tie.tiempo is null then 100 else tie.tiempo end, " & vbCrLf)
        sb.Append("       tot.nmuni, " & vbCrLf)
        sb.Append("       tot.CPOST, " & vbCrLf)
        sb.Append("       CASE " & vbCrLf)
        ' Because mar is left-joined, a postal code where the brand sold nothing yields NULL. It
        ' is turned into 0 so that code's potential still counts in the sums below.
        sb.Append("         WHEN mar.total_marca IS NULL THEN 0 " & vbCrLf)
        sb.Append("         ELSE mar.total_marca " & vbCrLf)
        sb.Append("       END AS total_marca, " & vbCrLf)
        sb.Append("       tot.total " & vbCrLf)
        sb.Append("FROM   ((SELECT mat.CPOST, mat.nmuni, " & vbCrLf)
        sb.Append("               Sum(mmes) total " & vbCrLf)
        sb.Append("        FROM   (select fecha, nmuni, cpost, mmes, pricarid, subcanal, canales " & vbCrLf)
        sb.Append("                from [galvalia_2012].dbo.matrix_s) mat, " & vbCrLf)
        sb.Append("               [galvalia_2012].dbo.Seg_Id_Segmentaciones seg, " & vbCrLf)
        sb.Append("               (SELECT distinct CANAL AS CANALES, " & vbCrLf)
        sb.Append("                       SUBCANAL, " & vbCrLf)
        sb.Append("                       DESGSUBCANAL " & vbCrLf)
        sb.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL " & vbCrLf)
        sb.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN, " & vbCrLf)
        sb.Append("               [galvalia_2012].dbo.datos dat " & vbCrLf)
        ' strDesde and strHasta are pasted without quotes, so callers must pass them already
        ' formatted as SQL values comparable with FECHA. BETWEEN includes both ends.
        sb.Append("        WHERE  FECHA BETWEEN " & strDesde & " AND " & strHasta & " " & vbCrLf)
        ' segmentacion_empresa and mercados_empresa are form-level values. mercados_empresa is
        ' pasted inside IN ( ), so it must already be a comma-separated list of SQL literals.
        sb.Append("               AND seg.ID_SEG = " & segmentacion_empresa & " " & vbCrLf)
        sb.Append("               AND mat.PRICARID = seg.PRICARID " & vbCrLf)
        sb.Append("               AND mat.PRICARID = dat.PRICARID " & vbCrLf)
        sb.Append("               AND seg.MERCADO IN ( " & mercados_empresa & " ) " & vbCrLf)
        sb.Append("               AND mat.CANALES=CAN.CANALES " & vbCrLf)
        sb.Append("               AND mat.SUBCANAL=CAN.DESGSUBCANAL " & vbCrLf)
        ' The channel combo index picks the filter: 0 Particulares, 1 Empresas, 2 both, 3 both
        ' limited to the subchannels in mercadoDepuradoMarca, 4 Rac, 5 all three. Any other index
        ' adds no channel condition.
        If cmbCanalCalculo.SelectedIndex = 3 Then
            sb.Append("               AND (can.CANALES='Empresas' or can.CANALES='Particulares') " & vbCrLf)
            sb.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
            sb.Append("               AND can.CANALES='Particulares' " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
            sb.Append("               AND can.CANALES='Empresas' " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
            sb.Append("               AND (can.CANALES='Empresas' or can.CANALES='Particulares') " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
            sb.Append("               AND can.CANALES='Rac' " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
            sb.Append("               AND (can.CANALES='Empresas' or can.CANALES='Particulares' or can.canales='Rac') " & vbCrLf)
        End If
        sb.Append("        GROUP  BY mat.nmuni, mat.CPOST) tot " & vbCrLf)
        sb.Append("        LEFT JOIN (SELECT dat.MARCA, " & vbCrLf)
        sb.Append("                          mat.nmuni, " & vbCrLf)
        sb.Append("                          mat.CPOST, " & vbCrLf)
        sb.Append("                          Sum(mmes) total_marca " & vbCrLf)
        sb.Append("                          FROM   (select fecha, nmuni, cpost, mmes, pricarid, subcanal, canales " & vbCrLf)
        sb.Append("                           from [galvalia_2012].dbo.matrix_s) mat, " & vbCrLf)
        sb.Append("                          [galvalia_2012].dbo.Seg_Id_Segmentaciones seg, " & vbCrLf)
        sb.Append("               (SELECT distinct CANAL AS CANALES, " & vbCrLf)
        sb.Append("                       SUBCANAL, " & vbCrLf)
        sb.Append("                       DESGSUBCANAL " & vbCrLf)
        sb.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL " & vbCrLf)
        sb.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN, " & vbCrLf)
        sb.Append("                          [galvalia_2012].dbo.datos dat " & vbCrLf)
        sb.Append("        WHERE  FECHA BETWEEN " & strDesde & " AND " & strHasta & " " & vbCrLf)
        sb.Append("                          AND seg.ID_SEG = " & segmentacion_empresa & " " & vbCrLf)
        sb.Append("                          AND mat.PRICARID = seg.PRICARID " & vbCrLf)
        sb.Append("                          AND mat.PRICARID = dat.PRICARID " & vbCrLf)
        sb.Append("                          AND seg.MERCADO IN ( " & mercados_empresa & " ) " & vbCrLf)
        sb.Append("               AND mat.CANALES=CAN.CANALES " & vbCrLf)
        sb.Append("               AND mat.SUBCANAL=CAN.DESGSUBCANAL " & vbCrLf)
        ' Only this subquery filters on the user's brand. The tot subquery keeps all brands, which
        ' gives the potential the brand is measured against.
        sb.Append("                          AND marca = '" & UserInfo.MarcaUsuario & "' " & vbCrLf)
        ' This block repeats the market-side channel filter exactly, so brand sales and market
        ' totals cover the same channels. Changing one without the other would skew every share.
        If cmbCanalCalculo.SelectedIndex = 3 Then
            sb.Append("               AND (can.CANALES='Empresas' or can.CANALES='Particulares') " & vbCrLf)
            sb.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
            sb.Append("               AND can.CANALES='Particulares' " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
            sb.Append("               AND can.CANALES='Empresas' " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
            sb.Append("               AND (can.CANALES='Empresas' or can.CANALES='Particulares') " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
            sb.Append("               AND can.CANALES='Rac' " & vbCrLf)
        ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
            sb.Append("               AND (can.CANALES='Empresas' or can.CANALES='Particulares' or can.canales='Rac') " & vbCrLf)
        End If
        sb.Append("                   GROUP  BY dat.MARCA, " & vbCrLf)
        sb.Append("                             mat.nmuni, mat.CPOST) mar " & vbCrLf)
        ' Both sides are grouped by postal code and municipality, so the join needs both keys.
        ' Joining on CPOST alone would pair brand sales with every municipality sharing that code.
        sb.Append("               ON tot.cpost = mar.cpost and tot.nmuni=mar.nmuni) " & vbCrLf)
        ' Hay que incluir el tiempo de desplazamiento en el QUERY. Para cada distancia de las 2 existentes,
        ' En cada tiempo "X", sumamos las Ventas Propias y el Potencial y CALCULAMOS el Market Share (%Cuota) "Y"
        ' Con los datos existentes hasta el momento vamos a crear una tabla que vamos a llamar CP_Ventas_potencial_cuotas
        sb.Append("       LEFT JOIN (SELECT * " & vbCrLf)
        sb.Append("                  FROM   [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos " & vbCrLf)
        sb.Append("                  WHERE  seleccion = 'Base' " & vbCrLf)
        sb.Append("                         AND ID_USUARIO = '" & TextoSql(UserInfo.IdUser) & "') tie " & vbCrLf)
        ' Only postal codes with positive market sales are stored, so every potential in this
        ' table is above zero.
        sb.Append("              ON tot.CPOST = tie.CODPOS where tot.total>0")

        ' Aqui calculamos las distancias de CADA CENTROIDE de cada municipio con respecto a los PV y CPvsPV
        ' Esta tabla tiene como clave primaria CODPOS - CP_CONCE - tiempo
        ' El líquido lo vamos a obtener en la última consulta de CONSULTA. Tenemos que obtener aquí TIEMPO (Eficiencia) y VENTAS_PROPIAS-POTENCIAL_QUIERE_DECIR_EFICIENCIA
        ' Obtener las VENTAS_PROPIAS del PV en cada tiempo (Contribución)
        '   1.-El potencial total por Codigo Postal y nuestra VENTA_PROPIA en cada uno de esos CPs.
        ' La ultima tabla es la que contiene con claridad el concepto de EFICIENCIA....
        sb.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        ' Each postal code's figures are spread over the selling points that Red_Redes_7 assigns
        ' to it for this network and company. Only points loaded for this user in
        ' puntosventa_Redes_dr_tmp are kept.
        sb.Append("INSERT INTO   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas " & vbCrLf)
        sb.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "', 'Base', " & vbCrLf)
        sb.Append("       pot.tiempo_min, " & vbCrLf)
        sb.Append("       pv.idzona, " & vbCrLf)
        sb.Append("       pv.idconcesion, " & vbCrLf)
        sb.Append("       pv.idpv, " & vbCrLf)
        sb.Append("       pv.cp, " & vbCrLf)
        sb.Append("       pot.nmuni, " & vbCrLf)
        sb.Append("       pot.CODPOS, " & vbCrLf)
        ' split is applied as a percentage. A postal code with potential 1000 and split 40 adds
        ' 400 to that point's potential, and 40% of its brand sales to that point's own sales.
        sb.Append("       Sum(pot.VtasPropias * split / 100), " & vbCrLf)
        sb.Append("       Sum(pot.PotTotales * split / 100) " & vbCrLf)
        sb.Append("FROM   [galvalia_2012].dbo.Red_Redes_7 red, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.[puntosventa_Redes_dr_tmp] pv, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.CP_Ventas_potencial_cuotas pot " & vbCrLf)
        sb.Append("WHERE  red.id_red = " & id_red & vbCrLf)
        sb.Append("       AND red.empresa = '" & UserInfo.Empresa & "' " & vbCrLf)
        sb.Append("       AND red.CPOST = pot.CODPOS " & vbCrLf)
        sb.Append("       AND red.NMUNI = pot.nmuni " & vbCrLf)
        sb.Append("       AND pot.ID_USUARIO = '" & TextoSql(UserInfo.IdUser) & "' " & vbCrLf)
        sb.Append("       AND red.IDZONA = pv.IDZONA " & vbCrLf)
        sb.Append("       AND red.IDCONCESION = pv.IDCONCESION " & vbCrLf)
        sb.Append("       AND red.IDPV = pv.IDPV " & vbCrLf)
        ' Both work tables are matched on ID_USUARIO, so only this user's rows from each are
        ' combined.
        sb.Append("       AND pv.ID_USUARIO = pot.ID_USUARIO " & vbCrLf)
        sb.Append("GROUP  BY pot.ID_USUARIO, " & vbCrLf)
        sb.Append("          pot.tiempo_min, " & vbCrLf)
        sb.Append("          pv.idzona, " & vbCrLf)
        sb.Append("          pv.idconcesion, " & vbCrLf)
        sb.Append("          pv.idpv, " & vbCrLf)
        sb.Append("          pv.cp, " & vbCrLf)
        sb.Append("          pot.CODPOS, ")
        sb.Append("          pot.nmuni ")

        '--Calculamos la Eficiencia 
        sb.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.EficienciaPV WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        ' Each CP_CONCE gets one class over all its time bands: 1 when its own sales reach the
        ' brand's market share of its potential, else 0.
        sb.Append("Insert into [" & UserInfo.bbddVentas & "].dbo.EficienciaPV " & vbCrLf)
        sb.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Base', CP_CONCE, " & vbCrLf)
        sb.Append("       clase=CASE " & vbCrLf)
        ' marketShare is written as text with any comma turned into a period so SQL reads it as a
        ' decimal. With 12,5 the threshold for a potential of 2000 is 2000 * 12.5 / 100 = 250, and
        ' own sales of 260 give class 1.
        sb.Append("               WHEN  Sum(VtasPropias) >= (Sum(PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100) THEN 1 " & vbCrLf)
        sb.Append("               ELSE 0 " & vbCrLf)
        sb.Append("             END " & vbCrLf)
        sb.Append("FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas " & vbCrLf)
        sb.Append("where ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' and Seleccion='Base' " & vbCrLf)
        sb.Append("GROUP  BY CP_CONCE " & vbCrLf)

        ' Ventas_Por_Clase_PV is cleared once here and then receives three row sets for the user,
        ' tagged 'Base', 'Seleccion' and 'Media base'. All three inserts must stay after this
        ' single DELETE.
        sb.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.Ventas_Por_Clase_PV WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        sb.Append("INSERT into [" & UserInfo.bbddVentas & "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        sb.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Base' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' Efficiency is own sales over the share-based expectation, rounded to two decimals, with
        ' one row per time band and class. For example, 300 own sales against a potential of 2000
        ' at 12.5 give 300 / 250 = 1.20.
        sb.Append("       CONVERT(DECIMAL(10,2),Sum(VtasPropias) / (Sum(PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100)) as Eficiencia, " & vbCrLf)
        sb.Append("       clase.clase as clase" & vbCrLf)
        sb.Append("FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas conces, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase " & vbCrLf)
        sb.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        sb.Append("        AND conces.ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        sb.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        sb.Append("GROUP  BY tiempo_min, " & vbCrLf)
        sb.Append("          clase " & vbCrLf)
        sb.Append("ORDER  BY clase, " & vbCrLf)
        sb.Append("          tiempo_min ")

        ' The 'Seleccion' rows repeat the Base calculation limited to the CP_CONCE values in
        ' sqlCpost. They still read the Base-tagged rows and classes; the tag only labels the
        ' output.
        sb.Append("INSERT into [" & UserInfo.bbddVentas & "].dbo.VENTAS_POR_CLASE_PV" & vbCrLf)
        sb.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Seleccion' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        sb.Append("       CONVERT(DECIMAL(10,2),Sum(VtasPropias) / (Sum(PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100)) as Eficiencia, " & vbCrLf)
        sb.Append("       clase.clase as clase" & vbCrLf)
        sb.Append("FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas conces, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase " & vbCrLf)
        sb.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        ' sqlCpost is pasted inside IN ( ), so it must be a non-empty, comma-separated list of SQL
        ' literals. An empty string leaves IN () and the batch fails to compile.
        sb.Append("AND conces.CP_CONCE in (" & sqlCpost & ")")
        sb.Append("        AND conces.ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        sb.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        sb.Append("GROUP  BY tiempo_min, " & vbCrLf)
        sb.Append("          clase " & vbCrLf)
        sb.Append("ORDER  BY clase, " & vbCrLf)
        sb.Append("          tiempo_min ")

        'Insert media base
        sb.Append("INSERT into [" & UserInfo.bbddVentas & "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        sb.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Media base' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' The average row for each band pools both classes and is stored with clase 2, which sets
        ' it apart from the 0 and 1 rows. Multiplying by 1.0 keeps the division decimal, and this
        ' value is not rounded.
        sb.Append("       Sum(VtasPropias) * 1.0 / (Sum(PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100)  as Eficiencia, " & vbCrLf)
        sb.Append("       2 as clase" & vbCrLf)
        sb.Append("FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas conces, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase " & vbCrLf)
        sb.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        sb.Append("        AND conces.ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        sb.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        sb.Append("GROUP  BY tiempo_min " & vbCrLf)
        sb.Append("ORDER  BY clase, " & vbCrLf)
        sb.Append("          tiempo_min ")

        ' The whole batch is sent in one call and its result is not read. The tables filled above
        ' are what this method produces.
        MyReader(sb.ToString(), False, "YOUR_SERVICE_KEY", "", UserInfo.DataBase)


    End Sub
#End Region

#End Region

End Class
