Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraTabbedMdi

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Código archivo a pasar "

    ''' <summary>
    ''' Builds one long T-SQL batch in a StringBuilder and sends it to the server in a single call,
    ''' so every statement below runs in order within the same session. The batch first computes the
    ''' base scenario for network id_red: the nearest point of sale for each postal code,
    ''' travel-time bands, sales against potential, efficiency classes, and per-band efficiencies.
    ''' It then appends a simulation scenario whose sales are estimated from the base band averages.
    ''' Every work table is keyed by ID_USUARIO plus a scenario label, and each step reads back rows
    ''' that earlier steps wrote.
    ''' </summary>
    Private Sub calcularEficienciaPVSimulacionGeotipos(strDesde As String, strHasta As String, sqlCpost As String, id_red As Integer)
        ' Statements are separated only by vbCrLf or by the next fragment's leading spaces. SQL
        ' Server accepts that, but any fragment added later must still leave whitespace between
        ' keywords where two appends meet.
        Dim SQL As New Text.StringBuilder

        'BASE
        SQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] WHERE ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' " & vbCrLf)

        ' The INSERT has no column list, so the target table's columns must be ID_USUARIO followed
        ' by exactly the columns of puntosventa_Redes_7, in that order. DISTINCT over pv.*
        ' collapses identical rows that the join could repeat.
        SQL.Append("INSERT INTO [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        SQL.Append("SELECT DISTINCT '" + TextoSql(UserInfo.IdUser) + "' AS ID_USUARIO, " & vbCrLf)
        SQL.Append("                * " & vbCrLf)
        SQL.Append("FROM   (SELECT pv.* " & vbCrLf)
        SQL.Append("        FROM   [" + UserInfo.DataBase + "].[dbo].[puntosventa_Redes_7] pv, " & vbCrLf)
        SQL.Append("               [" + UserInfo.DataBase + "].[dbo].[Concesion_Redes_7] con " & vbCrLf)
        ' A point of sale is kept only if it belongs to the current company and network, its CP is
        ' not '0', its name does not contain OPEN POINT, and its concession (same zone, company
        ' and network) has open_point other than 1.
        SQL.Append("        WHERE  pv.empresa = '" + UserInfo.Empresa + "'" & vbCrLf)
        SQL.Append("               AND pv.id_red = " & id_red & vbCrLf)
        SQL.Append("               AND pv.CP <> '0' AND pv.IDZONA = con.IDZONA " & vbCrLf)
        SQL.Append("               AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbCrLf)
        SQL.Append("               AND con.open_point <> 1 " & vbCrLf)
        SQL.Append("               AND con.empresa = '" + UserInfo.Empresa + "'" & vbCrLf)
        SQL.Append("               AND con.id_red = " & id_red & vbCrLf)
        SQL.Append("               AND con.idconcesion = pv.idconcesion) seleccion " & vbCrLf)

        ' This deletes every user row whose IDZONA, IDCONCESION and IDPV match a row numbered
        ' above 1 within its cp, which leaves the first-ranked point per postal code. Example:
        ' three points share one cp with zones 2, 1 and 1, so a zone-1 point survives. IDCONCESION
        ' decides between the two zone-1 points, and the order among rows tied on both columns is
        ' not fixed.
        SQL.Append("DELETE [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] orig " & vbCrLf)
        SQL.Append("       INNER JOIN (SELECT * " & vbCrLf)
        SQL.Append("                   FROM   (SELECT IDZONA, " & vbCrLf)
        SQL.Append("                                  IDCONCESION, " & vbCrLf)
        SQL.Append("                                  IDPV, " & vbCrLf)
        SQL.Append("                                  Row_number() " & vbCrLf)
        SQL.Append("                                    OVER ( " & vbCrLf)
        SQL.Append("                                      PARTITION BY cp " & vbCrLf)
        SQL.Append("                                      ORDER BY IDZONA, IDCONCESION, IDZONA) AS [ItemNumber] " & vbCrLf)
        SQL.Append("                           FROM   [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        SQL.Append("                           WHERE  ID_USUARIO = '" + TextoSql(UserInfo.IdUser) + "') a " & vbCrLf)
        SQL.Append("                   WHERE  ItemNumber > 1) dup " & vbCrLf)
        SQL.Append("               ON orig.IDZONA = dup.IDZONA " & vbCrLf)
        SQL.Append("                  AND orig.IDCONCESION = dup.IDCONCESION " & vbCrLf)
        SQL.Append("                  AND orig.IDPV = dup.IDPV " & vbCrLf)
        SQL.Append("                  AND orig.ID_USUARIO = '" + TextoSql(UserInfo.IdUser) + "' ")

        ' SELECT ... INTO creates the session temp table #DISTANCIA_PUNTO_VENTA. T-SQL rejects
        ' creating the same temp table name twice in one batch, so the simulation pass below needs
        ' the separate name #DISTANCIA_PUNTO_VENTA_Sel. CP_CONCE and tiempo come from the two
        ' scalar functions, which receive this user's id and run after the user's rows above have
        ' been rebuilt.
        SQL.Append("SELECT pot.CODPOS, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.Cppuntoventamascercano('" + TextoSql(UserInfo.IdUser) + "', pot.CODPOS)     CP_CONCE, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.Tiempopuntoventamascercano('" + TextoSql(UserInfo.IdUser) + "', pot.CODPOS) tiempo " & vbCrLf)
        SQL.Append("INTO   #DISTANCIA_PUNTO_VENTA " & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].[dbo].[PotencialCp] pot " & vbCrLf)
        ' CROSS APPLY with TOP 1 keeps a PotencialCp row only when territorio has at least one row
        ' for that CPOST outside provinces '07', '35' and '38'. It never multiplies the row when
        ' several territory rows match. The applied columns are not selected.
        SQL.Append("       CROSS APPLY (SELECT TOP 1 terr.CPOST, " & vbCrLf)
        SQL.Append("                                 terr.LONGITUD, " & vbCrLf)
        SQL.Append("                                 terr.LATITUD " & vbCrLf)
        SQL.Append("                    FROM   [administracionOnline].[dbo].[territorio] terr " & vbCrLf)
        SQL.Append("                    WHERE  terr.CPOST = pot.CODPOS " & vbCrLf)
        SQL.Append("                           AND terr.IDPROV NOT IN ( '07', '35', '38' )) terr2 " & vbCrLf)

        'TIEMPO POR CP DE CADA PP
        SQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].dbo.DistanciaPV_Tramos WHERE ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "'" & vbCrLf)

        ' Base rows carry 'Base' as their second column. This table is cleared for the user only
        ' once, in the step above, and the simulation pass appends its 'Simulacion' rows next to
        ' these later in the same batch.
        SQL.Append("INSERT INTO   [" + UserInfo.bbddVentas + "].dbo.DistanciaPV_Tramos   " & vbCrLf)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' AS ID_USUARIO, 'Base', CODPOS, " & vbCrLf)
        SQL.Append("       CP_CONCE, " & vbCrLf)
        ' tiempo is rounded down to a 5-unit band and capped at 55. For example, 12.7 becomes 10,
        ' 54.9 becomes 50 and 80 becomes 55. A negative value matches no WHEN, so it also takes
        ' ELSE 55.
        SQL.Append("       tiempo = CASE " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 0 " & vbCrLf)
        SQL.Append("                       AND tiempo < 5 THEN 0 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 5 " & vbCrLf)
        SQL.Append("                       AND tiempo < 10 THEN 5 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 10 " & vbCrLf)
        SQL.Append("                       AND tiempo < 15 THEN 10 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 15 " & vbCrLf)
        SQL.Append("                       AND tiempo < 20 THEN 15 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 20 " & vbCrLf)
        SQL.Append("                       AND tiempo < 25 THEN 20 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 25 " & vbCrLf)
        SQL.Append("                       AND tiempo < 30 THEN 25 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 30 " & vbCrLf)
        SQL.Append("                       AND tiempo < 35 THEN 30 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 35 " & vbCrLf)
        SQL.Append("                       AND tiempo < 40 THEN 35 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 40 " & vbCrLf)
        SQL.Append("                       AND tiempo < 45 THEN 40 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 45 " & vbCrLf)
        SQL.Append("                       AND tiempo < 50 THEN 45 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 50 " & vbCrLf)
        SQL.Append("                       AND tiempo < 55 THEN 50 " & vbCrLf)
        SQL.Append("                  ELSE 55 " & vbCrLf)
        SQL.Append("                END " & vbCrLf)
        SQL.Append("FROM   #DISTANCIA_PUNTO_VENTA " & vbCrLf)
        ' Postal codes for which either function returned NULL are dropped here, so they are
        ' absent from every later step of both scenarios.
        SQL.Append("where tiempo Is Not null And CP_CONCE Is Not null " & vbCrLf)

        'INSERTAR LAS VENTAS DE EACH CP POTENCIAL (BASE)
        SQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial WHERE ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "'" & vbCrLf)

        ' Values go in positional order: user, label, band, CP_CONCE, CODPOS, sales, potential.
        ' They must match the column order of PV_Ventas_potencial, because no column list is
        ' given.
        SQL.Append("INSERT INTO   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial " & vbCrLf)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Base', " & vbCrLf)
        SQL.Append("       tiempo_min, " & vbCrLf)
        SQL.Append("       CP_CONCE, " & vbCrLf)
        SQL.Append("       CODPOS, " & vbCrLf)
        SQL.Append("       VtasPropias, " & vbCrLf)
        SQL.Append("       PotTotales " & vbCrLf)
        SQL.Append("FROM   (SELECT *, " & vbCrLf)
        ' strDesde and strHasta are spliced in without quotes, so the caller must pass complete
        ' SQL literals, such as a quoted yyyyMMdd string, or this call fails or compares numbers.
        SQL.Append("               [" + UserInfo.bbddVentas + "].dbo.Ventaspropias(CODPOS, " + strDesde + "," + strHasta + ") AS VtasPropias, " & vbCrLf)
        ' A postal code with no potential gets 0 rather than NULL, so it still counts in the sums
        ' below and only its sales raise the ratio.
        SQL.Append("               Isnull([" + UserInfo.bbddVentas + "].dbo.Getpotencialcp(CODPOS), 0) AS PotTotales, " & vbCrLf)
        SQL.Append("               tiempo                                           tiempo_min " & vbCrLf)
        SQL.Append("        FROM   [" + UserInfo.bbddVentas + "].dbo.DistanciaPV_Tramos where seleccion='Base' and ID_USUARIO = '" + TextoSql(UserInfo.IdUser) + "') v " & vbCrLf)

        'CLASIFICAMOS SI FIDELIZA 1 O NO FIDELIZA 0 (BASE)
        SQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].dbo.EficienciaPV WHERE ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "'" & vbCrLf)

        SQL.Append("Insert into [" + UserInfo.bbddVentas + "].dbo.EficienciaPV " & vbCrLf)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Base', CP_CONCE, " & vbCrLf)
        SQL.Append("       clase=CASE " & vbCrLf)
        ' Each nearest point (CP_CONCE) is classified over all postal codes it serves: class 1
        ' when summed sales reach summed potential, else class 0. Example: sales 120 against
        ' potential 100 give 1.2 and class 1, while sales 80 give 0.8 and class 0. Zero total
        ' potential becomes NULL through NULLIF, the comparison is then unknown, and the point
        ' falls to class 0.
        SQL.Append("               WHEN Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 >= 1 THEN 1 " & vbCrLf)
        SQL.Append("               ELSE 0 " & vbCrLf)
        SQL.Append("             END " & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial " & vbCrLf)
        SQL.Append("where ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' and Seleccion='Base' " & vbCrLf)
        SQL.Append("GROUP  BY CP_CONCE " & vbCrLf)

        'TABLA DE VENTAS POR CLASES BASE
        SQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV WHERE ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "'" & vbCrLf)

        SQL.Append("INSERT into [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        'Ventas por clase detalladas (BASE)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Base' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' Detailed base rows hold one efficiency per band and class, rounded to two decimals by
        ' the DECIMAL(10,2) cast: sales 2 against potential 3 store 0.67. A group whose potential
        ' sums to zero stores NULL. The ORDER BY does not fix the order in which later readers see
        ' the rows.
        SQL.Append("       CONVERT(DECIMAL(10,2),Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 ) as Eficiencia, " & vbCrLf)
        SQL.Append("       clase.clase as clase" & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial conces, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.EficienciaPV clase " & vbCrLf)
        SQL.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        SQL.Append("        AND conces.ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        SQL.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        SQL.Append("GROUP  BY tiempo_min, " & vbCrLf)
        SQL.Append("          clase " & vbCrLf)
        SQL.Append("ORDER  BY clase, " & vbCrLf)
        SQL.Append("          tiempo_min ")

        'Conjunto
        SQL.Append("INSERT into [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        'Ventas por clase media des (BASE)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Media base' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' 'Media base' rows are grouped only by band, so they mix both classes. They carry the
        ' fixed class 2 and are not rounded. The simulation insert below joins this table on
        ' distancia = tiempo_min to take its per-band efficiency.
        SQL.Append("       Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0  as Eficiencia, " & vbCrLf)
        SQL.Append("       2 as clase" & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial conces, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.EficienciaPV clase " & vbCrLf)
        SQL.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        SQL.Append("        AND conces.ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        SQL.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        SQL.Append("GROUP  BY tiempo_min " & vbCrLf)
        SQL.Append("ORDER  BY clase, " & vbCrLf)
        SQL.Append("          tiempo_min ")

        'SELECCION
        SQL.Append("INSERT into [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        'Ventas por clase detalladas (SELECCION)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Seleccion' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' 'Seleccion' rows repeat the base detail but only for nearest points inside the selected
        ' territory. They are still computed from the 'Base' rows of PV_Ventas_potencial and
        ' EficienciaPV, not from a separate scenario.
        SQL.Append("       CONVERT(DECIMAL(10,2),Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 ) as Eficiencia, " & vbCrLf)
        SQL.Append("       clase.clase as clase" & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial conces, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.EficienciaPV clase " & vbCrLf)
        SQL.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        ' sqlCpost is pasted inside IN (...), so it must be a complete single-column SELECT, as
        ' CalculaCPs builds it. The filter applies to CP_CONCE, the nearest point's postal code,
        ' not to CODPOS.
        SQL.Append("AND conces.CP_CONCE in (" + sqlCpost + ")")
        SQL.Append("        AND conces.ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        SQL.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        SQL.Append("GROUP  BY tiempo_min, " & vbCrLf)
        SQL.Append("          clase " & vbCrLf)
        SQL.Append("ORDER  BY clase, " & vbCrLf)
        SQL.Append("          tiempo_min ")

        'Conjunto
        SQL.Append("INSERT into [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        'Ventas por clase media des (SELECCION)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Media selec' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' 'Media selec' is the per-band average over both classes for the same restricted set of
        ' nearest points, again stored with class 2 and without rounding.
        SQL.Append("       Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0  as Eficiencia, " & vbCrLf)
        SQL.Append("       2 as clase" & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial conces, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.EficienciaPV clase " & vbCrLf)
        SQL.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        SQL.Append("AND conces.CP_CONCE in (" + sqlCpost + ")")
        SQL.Append("        AND conces.ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        SQL.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        SQL.Append("GROUP  BY tiempo_min " & vbCrLf)
        SQL.Append("ORDER  BY clase, " & vbCrLf)
        SQL.Append("          tiempo_min ")

        '-----------FIN BASE--------------

        '--------COMENZAMOS CON LOS CALCULOS DE LA SIMULACIÓN
        'Obtenemos la tabla de distancias simulación
        SQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] WHERE ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' " & vbCrLf)

        ' The per-user tmp table is cleared and refilled with the same filters as the base pass.
        ' The network number now comes from id_redSim, not from the id_red argument, so the
        ' nearest-point lookups below see that network's points of sale.
        SQL.Append("INSERT INTO [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        SQL.Append("SELECT DISTINCT '" + TextoSql(UserInfo.IdUser) + "' AS ID_USUARIO, " & vbCrLf)
        SQL.Append("                * " & vbCrLf)
        SQL.Append("FROM   (SELECT pv.* " & vbCrLf)
        SQL.Append("        FROM   [" + UserInfo.DataBase + "].[dbo].[puntosventa_Redes_7] pv, " & vbCrLf)
        SQL.Append("               [" + UserInfo.DataBase + "].[dbo].[Concesion_Redes_7] con " & vbCrLf)
        SQL.Append("        WHERE  pv.empresa = '" + UserInfo.Empresa + "'" & vbCrLf)
        SQL.Append("               AND pv.id_red = " & id_redSim & vbCrLf)
        SQL.Append("               AND pv.CP <> '0' AND pv.IDZONA = con.IDZONA " & vbCrLf)
        SQL.Append("               AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbCrLf)
        SQL.Append("               AND con.open_point <> 1 " & vbCrLf)
        SQL.Append("               AND con.empresa = '" + UserInfo.Empresa + "'" & vbCrLf)
        SQL.Append("               AND con.id_red = " & id_redSim & vbCrLf)
        SQL.Append("               AND con.idconcesion = pv.idconcesion) seleccion " & vbCrLf)

        ' This is the same one-point-per-cp pruning as in the base pass, applied to the refilled
        ' rows.
        SQL.Append("DELETE [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] orig " & vbCrLf)
        SQL.Append("       INNER JOIN (SELECT * " & vbCrLf)
        SQL.Append("                   FROM   (SELECT IDZONA, " & vbCrLf)
        SQL.Append("                                  IDCONCESION, " & vbCrLf)
        SQL.Append("                                  IDPV, " & vbCrLf)
        SQL.Append("                                  Row_number() " & vbCrLf)
        SQL.Append("                                    OVER ( " & vbCrLf)
        SQL.Append("                                      PARTITION BY cp " & vbCrLf)
        SQL.Append("                                      ORDER BY IDZONA, IDCONCESION, IDZONA) AS [ItemNumber] " & vbCrLf)
        SQL.Append("                           FROM   [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        SQL.Append("                           WHERE  ID_USUARIO = '" + TextoSql(UserInfo.IdUser) + "') a " & vbCrLf)
        SQL.Append("                   WHERE  ItemNumber > 1) dup " & vbCrLf)
        SQL.Append("               ON orig.IDZONA = dup.IDZONA " & vbCrLf)
        SQL.Append("                  AND orig.IDCONCESION = dup.IDCONCESION " & vbCrLf)
        SQL.Append("                  AND orig.IDPV = dup.IDPV " & vbCrLf)
        SQL.Append("                  AND orig.ID_USUARIO = '" + TextoSql(UserInfo.IdUser) + "' ")

        ' Nearest point and time are computed again against the refilled tmp table, so each CODPOS
        ' may now map to a different CP_CONCE and band than in the base rows.
        SQL.Append("SELECT pot.CODPOS, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.Cppuntoventamascercano('" + TextoSql(UserInfo.IdUser) + "', pot.CODPOS)     CP_CONCE, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.Tiempopuntoventamascercano('" + TextoSql(UserInfo.IdUser) + "', pot.CODPOS) tiempo " & vbCrLf)
        SQL.Append("INTO   #DISTANCIA_PUNTO_VENTA_Sel " & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].[dbo].[PotencialCp] pot " & vbCrLf)
        SQL.Append("       CROSS APPLY (SELECT TOP 1 terr.CPOST, " & vbCrLf)
        SQL.Append("                                 terr.LONGITUD, " & vbCrLf)
        SQL.Append("                                 terr.LATITUD " & vbCrLf)
        SQL.Append("                    FROM   [administracionOnline].[dbo].[territorio] terr " & vbCrLf)
        SQL.Append("                    WHERE  terr.CPOST = pot.CODPOS " & vbCrLf)
        SQL.Append("                           AND terr.IDPROV NOT IN ( '07', '35', '38' )) terr2 " & vbCrLf)

        ' No DELETE precedes this insert, so 'Simulacion' rows are appended beside the 'Base'
        ' rows. The bands are the same 5-unit steps capped at 55.
        SQL.Append("INSERT INTO   [" + UserInfo.bbddVentas + "].dbo.DistanciaPV_Tramos   " & vbCrLf)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' AS ID_USUARIO, 'Simulacion', CODPOS, " & vbCrLf)
        SQL.Append("       CP_CONCE, " & vbCrLf)
        SQL.Append("       tiempo = CASE " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 0 " & vbCrLf)
        SQL.Append("                       AND tiempo < 5 THEN 0 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 5 " & vbCrLf)
        SQL.Append("                       AND tiempo < 10 THEN 5 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 10 " & vbCrLf)
        SQL.Append("                       AND tiempo < 15 THEN 10 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 15 " & vbCrLf)
        SQL.Append("                       AND tiempo < 20 THEN 15 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 20 " & vbCrLf)
        SQL.Append("                       AND tiempo < 25 THEN 20 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 25 " & vbCrLf)
        SQL.Append("                       AND tiempo < 30 THEN 25 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 30 " & vbCrLf)
        SQL.Append("                       AND tiempo < 35 THEN 30 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 35 " & vbCrLf)
        SQL.Append("                       AND tiempo < 40 THEN 35 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 40 " & vbCrLf)
        SQL.Append("                       AND tiempo < 45 THEN 40 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 45 " & vbCrLf)
        SQL.Append("                       AND tiempo < 50 THEN 45 " & vbCrLf)
        SQL.Append("                  WHEN tiempo >= 50 " & vbCrLf)
        SQL.Append("                       AND tiempo < 55 THEN 50 " & vbCrLf)
        SQL.Append("                  ELSE 55 " & vbCrLf)
        SQL.Append("                END " & vbCrLf)
        SQL.Append("FROM   #DISTANCIA_PUNTO_VENTA_Sel " & vbCrLf)
        SQL.Append("where tiempo Is Not null And CP_CONCE Is Not null " & vbCrLf)

        'Venta pv_potencial escenario simulacion 
        SQL.Append("INSERT INTO   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial " & vbCrLf)
        ' Simulated sales are not read from sales data. Each postal code's potential is multiplied
        ' by the averaged efficiency of its band, matched on distancia = tiempo_min. Example:
        ' potential 200 in band 10 with an average of 0.4 gives 80. A postal code whose band has
        ' no matching average row produces no simulated row.
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Simulacion', " & vbCrLf)
        SQL.Append("       tiempo_min, " & vbCrLf)
        SQL.Append("       CP_CONCE, " & vbCrLf)
        SQL.Append("       CODPOS, " & vbCrLf)
        SQL.Append("       PotTotales * media.eficiencia as VtasPropias, " & vbCrLf)
        SQL.Append("       PotTotales" & vbCrLf)
        SQL.Append("FROM   (SELECT *, " & vbCrLf)
        SQL.Append("               0 AS VtasPropias, " & vbCrLf)
        SQL.Append("               Isnull([" + UserInfo.bbddVentas + "].dbo.Getpotencialcp(CODPOS), 0) AS PotTotales, " & vbCrLf)
        SQL.Append("               tiempo                                           tiempo_min " & vbCrLf)
        SQL.Append("        FROM   [" + UserInfo.bbddVentas + "].dbo.DistanciaPV_Tramos ")
        SQL.Append("               where seleccion='Simulacion' and ID_USUARIO = '" + TextoSql(UserInfo.IdUser) + "') v, " & vbCrLf)
        SQL.Append("    [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV media ")
        ' Only average rows of the same user are joined. A band with several matching rows for
        ' this user would repeat the postal code once per row.
        SQL.Append("    where media.Seleccion='Media Base' and v.ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' and v.ID_USUARIO=media.ID_USUARIO ")
        SQL.Append("    and media.distancia = v.tiempo_min ")

        'CLASIFICAMOS FID O NO FID PV_Simulación
        'insert into Eficiencia
        SQL.Append("Insert into [" + UserInfo.bbddVentas + "].dbo.EficienciaPV " & vbCrLf)
        ' This is the same class rule as the base pass, over 'Simulacion' rows. Because simulated
        ' sales are potential times the band average, a point reaches class 1 only when the
        ' potential-weighted average of its bands' efficiencies is at least 1.
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Simulacion', CP_CONCE, " & vbCrLf)
        SQL.Append("       clase=CASE " & vbCrLf)
        SQL.Append("               WHEN Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 >= 1 THEN 1 " & vbCrLf)
        SQL.Append("               ELSE 0 " & vbCrLf)
        SQL.Append("             END " & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial " & vbCrLf)
        SQL.Append("where ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' and Seleccion='Simulacion' " & vbCrLf)
        SQL.Append("GROUP  BY CP_CONCE " & vbCrLf)

        'SE OBTIENE LA EVOLUCIÓN DE LAS EFICIENCIAS POR CLASE EN EL ESCENARIO DE SIMULACION
        SQL.Append("INSERT into [" + UserInfo.bbddVentas + "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        'Ventas por clase detalladas (SIMULACION)
        SQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Simulacion' as seleccion, tiempo_min as Distancia, " & vbCrLf)
        ' Detailed simulation rows per band and class are rounded like the base detail. No
        ' simulation-wide average row is written.
        SQL.Append("       CONVERT(DECIMAL(10,2),Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 ) as Eficiencia, " & vbCrLf)
        SQL.Append("       clase.clase as clase" & vbCrLf)
        SQL.Append("FROM   [" + UserInfo.bbddVentas + "].dbo.PV_Ventas_potencial conces, " & vbCrLf)
        SQL.Append("       [" + UserInfo.bbddVentas + "].dbo.EficienciaPV clase " & vbCrLf)
        SQL.Append("WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        SQL.Append("        AND conces.ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        SQL.Append("        AND conces.Seleccion='Simulacion' AND conces.Seleccion=clase.Seleccion " & vbCrLf)
        SQL.Append("GROUP  BY tiempo_min, " & vbCrLf)
        SQL.Append("          clase " & vbCrLf)
        SQL.Append("ORDER  BY clase, " & vbCrLf)
        SQL.Append("          tiempo_min ")

        Try

            ' The whole batch goes to the server in one call, and its return value is ignored.
            ' Callers read the per-user tables that this batch fills.
            PELRAVEL_Base.WebDs.MyReader(SQL.ToString(), False, "<PASSWORD>", "", UserInfo.DataBase)

        Catch ex As Exception
            ' Errors are only shown in a message box and the method returns normally, so a caller
            ' continues with its next step and still opens its result dialog.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try


    End Sub



#End Region

End Class
