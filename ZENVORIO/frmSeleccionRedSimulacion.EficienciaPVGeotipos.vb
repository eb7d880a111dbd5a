Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Calculo Eficiencia PV"

    ''' <summary>
    ''' This follows the same pipeline as calcularEficienciaPVCuotas: one batch of per-user
    ''' delete-then-insert stages run in order. Here, though, efficiency is own sales divided
    ''' directly by potential, and class 1 means own sales reach the whole potential, with no
    ''' market-share benchmark. Sales and potential per postal code come from scalar functions, and
    ''' candidate postal codes come from PotencialCp.
    ''' </summary>
    Private Sub calcularEficienciaPVGeotipos(ByVal strDesde As String, ByVal strHasta As String, ByVal sqlCpost As String, ByVal id_red As Integer)

        ' Nothing runs until the final MyReader call. The temporary table #DISTANCIA_PUNTO_VENTA
        ' exists only inside this one batch.
        Dim estructura As New System.Text.StringBuilder

        'Borro tabla temporal de puntos de venta del usuario
        estructura.Append("DELETE FROM [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' " & vbCrLf)

        'Select de los PV y la subconsulta
        estructura.Append("INSERT INTO [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        ' This is a positional insert: ID_USUARIO, then all columns of puntosventa_Redes_7 in
        ' declared order. It uses the same exclusions as the cuotas method: CP '0', OPEN POINT
        ' names and open_point concessions.
        estructura.Append("SELECT DISTINCT '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, " & vbCrLf &
                          "                * " & vbCrLf)
        estructura.Append("FROM   (SELECT pv.* " & vbCrLf)
        estructura.Append("        FROM   [" & UserInfo.DataBase & "].[dbo].[puntosventa_Redes_7] pv, " & vbCrLf &
                          "               [" & UserInfo.DataBase & "].[dbo].[Concesion_Redes_7] con " & vbCrLf)
        estructura.Append("        WHERE  pv.empresa = '" & UserInfo.Empresa & "'" & vbCrLf)
        estructura.Append("               AND pv.id_red = " & id_red & vbCrLf)
        estructura.Append("               AND pv.CP <> '0' AND pv.IDZONA = con.IDZONA " & vbCrLf &
                          "               AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbCrLf &
                          "               AND con.open_point <> 1 " & vbCrLf &
                          "               AND con.empresa = '" & UserInfo.Empresa & "'" & vbCrLf)
        estructura.Append("               AND con.id_red = " & id_red & vbCrLf)
        estructura.Append("               AND con.idconcesion = pv.idconcesion) seleccion " & vbCrLf)

        'Borro puntos de venta duplicados
        estructura.Append("DELETE [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf)
        ' This keeps one selling point per cp. ROW_NUMBER restarts for each cp and orders by zone
        ' then concession, and every row of this user whose zone, concession and point ids match a
        ' row numbered above 1 is deleted. With three points sharing one cp, those numbered 2 and
        ' 3 go. When zone and concession tie, which row keeps number 1 is not fixed by this ORDER
        ' BY.
        estructura.Append("FROM   [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] orig " & vbCrLf &
                          "       INNER JOIN (SELECT * " & vbCrLf &
                          "                   FROM   (SELECT IDZONA, " & vbCrLf &
                          "                                  IDCONCESION, " & vbCrLf &
                          "                                  IDPV, " & vbCrLf &
                          "                                  Row_number() " & vbCrLf &
                          "                                    OVER ( " & vbCrLf &
                          "                                      PARTITION BY cp " & vbCrLf &
                          "                                      ORDER BY IDZONA, IDCONCESION, IDZONA) AS [ItemNumber] " & vbCrLf &
                          "                           FROM   [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] " & vbCrLf &
                          "                           WHERE  ID_USUARIO = '" & TextoSql(UserInfo.IdUser) & "') a " & vbCrLf &
                          "                   WHERE  ItemNumber > 1) dup " & vbCrLf &
                          "               ON orig.IDZONA = dup.IDZONA " & vbCrLf &
                          "                  AND orig.IDCONCESION = dup.IDCONCESION " & vbCrLf &
                          "                  AND orig.IDPV = dup.IDPV " & vbCrLf &
                          "                  AND orig.ID_USUARIO = '" & TextoSql(UserInfo.IdUser) & "' ")

        ' Candidate codes come from PotencialCp, which is not filtered by user. CROSS APPLY with
        ' TOP 1 keeps a code only if territorio_7 has a row for it outside the three listed IDPROV
        ' values, and keeps it once even when several rows match. Both functions take the user id
        ' under which the deduplicated points were just stored, so this statement must follow the
        ' delete above.
        estructura.Append("SELECT pot.CODPOS, " & vbCrLf &
                          "       [" & UserInfo.bbddVentas & "].dbo.Cppuntoventamascercano('" & TextoSql(UserInfo.IdUser) & "', pot.CODPOS)     CP_CONCE, " & vbCrLf &
                          "       [" & UserInfo.bbddVentas & "].dbo.Tiempopuntoventamascercano('" & TextoSql(UserInfo.IdUser) & "', pot.CODPOS) tiempo " & vbCrLf &
                          "INTO   #DISTANCIA_PUNTO_VENTA " & vbCrLf &
                          "FROM   [" & UserInfo.bbddVentas & "].[dbo].[PotencialCp] pot " & vbCrLf &
                          "       CROSS APPLY (SELECT TOP 1 terr.CPOST, " & vbCrLf &
                          "                                 terr.LONGITUD, " & vbCrLf &
                          "                                 terr.LATITUD " & vbCrLf &
                          "                    FROM   [administracionOnline].[dbo].[territorio_7] terr " & vbCrLf &
                          "                    WHERE  terr.CPOST = pot.CODPOS " & vbCrLf &
                          "                           AND terr.IDPROV NOT IN ( '07', '35', '38' )) terr2 " & vbCrLf)

        ' This uses the same 5-unit banding as the cuotas method: 37 becomes 35, while 55 or more,
        ' or a negative time, becomes 55. Rows lacking a time or a CP_CONCE are dropped, so every
        ' stored row has both.
        estructura.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        estructura.Append("INSERT INTO   [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos   " & vbCrLf)
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, 'Base', CODPOS, " & vbCrLf &
                          "       CP_CONCE, " & vbCrLf &
                          "       tiempo = CASE " & vbCrLf &
                          "                  WHEN tiempo >= 0 " & vbCrLf &
                          "                       AND tiempo < 5 THEN 0 " & vbCrLf &
                          "                  WHEN tiempo >= 5 " & vbCrLf &
                          "                       AND tiempo < 10 THEN 5 " & vbCrLf &
                          "                  WHEN tiempo >= 10 " & vbCrLf &
                          "                       AND tiempo < 15 THEN 10 " & vbCrLf &
                          "                  WHEN tiempo >= 15 " & vbCrLf &
                          "                       AND tiempo < 20 THEN 15 " & vbCrLf &
                          "                  WHEN tiempo >= 20 " & vbCrLf &
                          "                       AND tiempo < 25 THEN 20 " & vbCrLf &
                          "                  WHEN tiempo >= 25 " & vbCrLf &
                          "                       AND tiempo < 30 THEN 25 " & vbCrLf &
                          "                  WHEN tiempo >= 30 " & vbCrLf &
                          "                       AND tiempo < 35 THEN 30 " & vbCrLf &
                          "                  WHEN tiempo >= 35 " & vbCrLf &
                          "                       AND tiempo < 40 THEN 35 " & vbCrLf &
                          "                  WHEN tiempo >= 40 " & vbCrLf &
                          "                       AND tiempo < 45 THEN 40 " & vbCrLf &
                          "                  WHEN tiempo >= 45 " & vbCrLf &
                          "                       AND tiempo < 50 THEN 45 " & vbCrLf &
                          "                  WHEN tiempo >= 50 " & vbCrLf &
                          "                       AND tiempo < 55 THEN 50 " & vbCrLf &
                          "                  ELSE 55 " & vbCrLf &
                          "                END " & vbCrLf &
                          "FROM   #DISTANCIA_PUNTO_VENTA " & vbCrLf &
                          "where tiempo Is Not null And CP_CONCE Is Not null " & vbCrLf)

        estructura.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.CP_Ventas_potencial WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        estructura.Append("INSERT INTO   [" & UserInfo.bbddVentas & "].dbo.CP_Ventas_potencial " & vbCrLf)
        ' This produces one row per CODPOS and band from the two function values. strDesde and
        ' strHasta are pasted unquoted as function arguments, so they must already be SQL values.
        ' A NULL potential becomes 0 through ISNULL and is then removed by potTotales <> 0.
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' AS ID_USUARIO, tiempo_min, " & vbCrLf _
                          & "       CODPOS, " & vbCrLf _
                          & "       Sum(VtasPropias) AS VtasPropias, " & vbCrLf _
                          & "       Sum(PotTotales)  AS PotTotales " & vbCrLf _
                          & "FROM   (SELECT *, " & vbCrLf _
                          & "               [" & UserInfo.bbddVentas & "].dbo.Ventaspropias(CODPOS," & strDesde & "," & strHasta & ") AS VtasPropias, " & vbCrLf _
                          & "               Isnull([" & UserInfo.bbddVentas & "].dbo.Getpotencialcp(CODPOS), 0) AS PotTotales, " & vbCrLf _
                          & "               tiempo  tiempo_min " & vbCrLf _
                          & "        FROM  [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos where seleccion='Base' and ID_USUARIO = '" & TextoSql(UserInfo.IdUser) & "') v " & vbCrLf _
                          & "WHERE  potTotales <> 0 " & vbCrLf _
                          & "GROUP  BY CODPOS, " & vbCrLf _
                          & "          tiempo_min " & vbCrLf)


        'Calculo de clases

        estructura.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        estructura.Append("INSERT INTO   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial " & vbCrLf)
        ' The same per-row values are kept here per CP_CONCE, without grouping and without the
        ' zero-potential filter. Rows with zero potential therefore stay, and NULLIF handles them
        ' in the ratios below.
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Base', " & vbCrLf _
                          & "       tiempo_min, " & vbCrLf _
                          & "       CP_CONCE, " & vbCrLf _
                          & "       CODPOS, " & vbCrLf _
                          & "       VtasPropias, " & vbCrLf _
                          & "       PotTotales " & vbCrLf _
                          & "FROM   (SELECT *, " & vbCrLf _
                          & "               [" & UserInfo.bbddVentas & "].dbo.Ventaspropias(CODPOS, " & strDesde & "," & strHasta & ") AS VtasPropias, " & vbCrLf _
                          & "               Isnull([" & UserInfo.bbddVentas & "].dbo.Getpotencialcp(CODPOS), 0) AS PotTotales, " & vbCrLf _
                          & "               tiempo                                           tiempo_min " & vbCrLf _
                          & "        FROM   [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos where seleccion='Base' and ID_USUARIO = '" & TextoSql(UserInfo.IdUser) & "') v " & vbCrLf)


        estructura.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.EficienciaPV WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        estructura.Append("Insert into [" & UserInfo.bbddVentas & "].dbo.EficienciaPV " & vbCrLf)
        ' Each CP_CONCE gets a class over all its bands. Own 120 against potential 100 gives 1.2
        ' and class 1; 90 against 100 gives 0.9 and class 0. If the potential sums to 0, NULLIF
        ' makes the ratio NULL, the WHEN is not true, and the class is 0.
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Base', CP_CONCE, " & vbCrLf _
                           & "       clase=CASE " & vbCrLf _
                           & "               WHEN Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 >= 1 THEN 1 " & vbCrLf _
                           & "               ELSE 0 " & vbCrLf _
                           & "             END " & vbCrLf _
                           & "FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial " & vbCrLf _
                           & "where ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' and Seleccion='Base' " & vbCrLf _
                           & "GROUP  BY CP_CONCE " & vbCrLf)



        'Calculando por CLASE
        estructura.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.Ventas_Por_Clase_PV WHERE ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "'" & vbCrLf)
        ' The table was cleared once just above, and this user now gets 'Base', 'Seleccion' and
        ' 'Media base' rows in that order.
        estructura.Append("INSERT into [" & UserInfo.bbddVentas & "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        ' Multiplying by 1.0 forces decimal division, so integer sums 3 and 4 give 0.75 instead of
        ' 0. The result is rounded to two decimals and is NULL for a band whose potential sums to
        ' zero.
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Base' as seleccion, tiempo_min as Distancia, " & vbCrLf _
                        & "       CONVERT(DECIMAL(10,2),Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 ) as Eficiencia, " & vbCrLf _
                        & "       clase.clase as clase" & vbCrLf _
                        & "FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial conces, " & vbCrLf _
                        & "       [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase " & vbCrLf _
                        & "WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf _
                        & "        AND conces.ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf)
        estructura.Append("        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf _
                          & "GROUP  BY tiempo_min, " & vbCrLf _
                          & "          clase " & vbCrLf _
                          & "ORDER  BY clase, " & vbCrLf _
                          & "          tiempo_min ")

        estructura.Append("INSERT into [" & UserInfo.bbddVentas & "].dbo.VENTAS_POR_CLASE_PV" & vbCrLf)
        ' The 'Seleccion' rows recompute the Base efficiency only for the CP_CONCE values in
        ' sqlCpost, still reading the Base-tagged rows and classes.
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Seleccion' as seleccion, tiempo_min as Distancia, " & vbCrLf _
                        & "       CONVERT(DECIMAL(10,2),Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0 ) as Eficiencia, " & vbCrLf _
                        & "       clase.clase as clase" & vbCrLf _
                        & "FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial conces, " & vbCrLf _
                        & "       [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase " & vbCrLf _
                        & "WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf)
        ' sqlCpost is pasted inside IN ( ), so it must be a non-empty, comma-separated list of SQL
        ' literals. Because no line break precedes it, the text must also start cleanly after the
        ' previous fragment.
        estructura.Append("AND conces.CP_CONCE in (" + sqlCpost + ")")
        estructura.Append("        AND conces.ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf _
                          & "        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf _
                          & "GROUP  BY tiempo_min, " & vbCrLf _
                          & "          clase " & vbCrLf _
                          & "ORDER  BY clase, " & vbCrLf _
                          & "          tiempo_min ")

        estructura.Append("INSERT into [" & UserInfo.bbddVentas & "].dbo.VENTAS_POR_CLASE_PV " & vbCrLf)
        ' The per-band average pools both classes, is stored as clase 2 so it can be told apart
        ' from the 0 and 1 rows, and is left unrounded.
        estructura.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Media base' as seleccion, tiempo_min as Distancia, " & vbCrLf _
                        & "       Sum(VtasPropias) * 1.0 / NULLIF(Sum(PotTotales), 0) * 1.0  as Eficiencia, " & vbCrLf _
                        & "       2 as clase" & vbCrLf _
                        & "FROM   [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial conces, " & vbCrLf _
                        & "       [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase " & vbCrLf _
                        & "WHERE  conces.CP_CONCE = clase.CP_CONCE " & vbCrLf _
                        & "        AND conces.ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' AND conces.ID_USUARIO=clase.ID_USUARIO " & vbCrLf _
                        & "        AND conces.Seleccion='Base' AND conces.Seleccion=clase.Seleccion " & vbCrLf _
                        & "GROUP  BY tiempo_min " & vbCrLf _
                        & "ORDER  BY clase, " & vbCrLf _
                        & "          tiempo_min ")



        ' The batch runs in one call through WebDs.MyReader and its result is discarded. The
        ' filled work tables are what this method produces.
        PELRAVEL_Base.WebDs.MyReader(estructura.ToString, False, "CLAVE_SERVICIO", "", UserInfo.DataBase)

    End Sub

#End Region

End Class
