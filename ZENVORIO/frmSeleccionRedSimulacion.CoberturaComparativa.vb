Imports PELRAVEL_Base.WebDs

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds and runs one SQL batch that fills the user's rows of the Cobertura table in the sales
    ''' database with two comparable result sets: 'Base' from network id_red and 'seleccion' from
    ''' network id_redSim. Each row is one brand and drive-time band (RADIO), holding the covered
    ''' population, its share of the total, the sales in the date range and their share of the
    ''' brand's sales. strDesde and strHasta bound the sales dates. When sqlCpost is not empty, it
    ''' limits every step to a list of postal codes.
    ''' </summary>
    Private Sub calcularCoberturaComparativa(ByVal strDesde As String, ByVal strHasta As String, ByVal sqlCpost As String)


        Dim sqlCoberturas As String = ""

        Try

            ' Both coverages are rebuilt first because the batch below reads Cobertura_Marcas_PV
            ' for the geo-network brand under each network id. Each call runs and commits its own
            ' transaction, so if the second call fails, the first network's rebuilt rows stay and
            ' the message below is shown.
            calculaCobertutas(UserInfo.nombreGeoRedes, id_red, cmbRedes.EditValue)
            calculaCobertutas(UserInfo.nombreGeoRedes, id_redSim, cmbRedesSim.EditValue)
            Dim campoInner As String = ""
            Dim SqlCpostWhere As String = ""
            ' sqlCpost is pasted inside IN ( ), so it must be a comma-separated list of SQL
            ' values, such as '08001','08002'. Only codes that also exist in territorio_7 go into
            ' #t. campoInner then limits every coverage read to CP_END values in #t.
            If sqlCpost <> "" Then
                SqlCpostWhere = "SELECT DISTINCT CPOST INTO #t FROM administracionOnline.dbo.territorio_7 where cpost in (" + sqlCpost + ") "
                campoInner = "where CP_END in (select cpost from #t) "
            End If
            ' Every variable and temp table has to live for the whole batch. That is why the
            ' script is built as one string and sent in a single call at the end. @totpoblacion is
            ' reassigned before each of the two inserts.
            sqlCoberturas = "DECLARE @totpoblacion INT "
            sqlCoberturas += "DECLARE @mercado int "
            If SqlCpostWhere.Length > 0 Then sqlCoberturas += SqlCpostWhere
            ' The user's earlier rows of both result sets are cleared, so after a run the table
            ' holds only this run's 'Base' and 'seleccion' rows for that user. Wherever the user
            ' id is inlined as a literal, it goes through TextoSql.
            sqlCoberturas = sqlCoberturas & "DELETE FROM [" + UserInfo.bbddVentas + "].dbo.Cobertura where ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' "

            ' #datosCob is the base scenario: the geo-network brand's rows for network id_red from
            ' Cobertura_Marcas_PV, plus every other brand's rows from Cobertura_Marcas_GeoRedes.
            ' UNION ALL with SELECT * needs both tables to have the same number of columns in a
            ' compatible order.
            sqlCoberturas = sqlCoberturas & "select * "
            sqlCoberturas = sqlCoberturas & "into #datosCob "
            sqlCoberturas = sqlCoberturas & "from Cobertura_Marcas_PV "
            sqlCoberturas = sqlCoberturas & "where marca = '" & UserInfo.nombreGeoRedes & "' "
            sqlCoberturas = sqlCoberturas & " and id_red=" & id_red & " "
            sqlCoberturas = sqlCoberturas & "union all "
            sqlCoberturas = sqlCoberturas & "select * "
            sqlCoberturas = sqlCoberturas & "from Cobertura_Marcas_GeoRedes "
            sqlCoberturas = sqlCoberturas & "where marca <> '" & UserInfo.nombreGeoRedes & "' "

            ' #Marcas lists the brands whose sales are counted: the competitors chosen by this
            ' user, plus the user's own brand added below. A brand that is in #datosCob but not in
            ' #Marcas gets no t2 row, and so it gets no output row.
            sqlCoberturas = sqlCoberturas & "Select marca "
            sqlCoberturas = sqlCoberturas & "into #Marcas "
            sqlCoberturas = sqlCoberturas & "FROM administracionOnline.[dbo].[usrMarcasCompetenciaOnline] "
            sqlCoberturas = sqlCoberturas & "WHERE  IdUser = '" & TextoSql(UserInfo.IdUser) & "' "
            Dim sqlInsertMarca As String
            ' One sales-brand name is stored in the shorter spelling that the later CASE
            ' expressions turn back into the long name, and every other name is uppercased. For
            ' the brand's sales to count, the stored value has to match datos.MARCA in the join
            ' d.MARCA=mar.marca.
            Select Case UserInfo.NombreMarcaVentas
                Case "KIA MOTORS"
                    sqlInsertMarca = "Kia"
                Case Else
                    sqlInsertMarca = UserInfo.NombreMarcaVentas.ToUpper
            End Select
            sqlCoberturas = sqlCoberturas & "INSERT INTO #Marcas values ('" + sqlInsertMarca.ToUpper + "') "


            ' The population is taken once per brand and postal code, then summed over all codes
            ' and divided by the number of brands. The result is an average covered population per
            ' brand. For example, brand A covering codes of 1000 and 500 and brand B covering one
            ' code of 1000 give (1000+500+1000)/2 = 1250. Because @totpoblacion is an INT, any
            ' fraction is dropped.
            sqlCoberturas = sqlCoberturas & "SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT marca, "
            sqlCoberturas = sqlCoberturas & "cp_end, "
            sqlCoberturas = sqlCoberturas & "Min(radio) AS radio, "
            sqlCoberturas = sqlCoberturas & "Avg(poblacion_end) AS población "
            sqlCoberturas = sqlCoberturas & "FROM #datosCob "
            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner
            sqlCoberturas = sqlCoberturas & "GROUP  BY marca, "
            sqlCoberturas = sqlCoberturas & "cp_end) a "

            ' One 'Base' row is written per brand and RADIO. t1 has one row per brand and postal
            ' code with its sales attached, and t2 has one total-sales row per brand. The two are
            ' joined on the brand name.
            sqlCoberturas = sqlCoberturas & "INSERT INTO [" + UserInfo.bbddVentas + "].dbo.Cobertura "
            sqlCoberturas = sqlCoberturas & "SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Base' as seleccion, upper(t1.marca), "
            sqlCoberturas = sqlCoberturas & "t1.radio, "
            sqlCoberturas = sqlCoberturas & "Sum(t1.población)                         AS población, "
            ' Multiplying by 100.0 makes the division decimal instead of integer. For example,
            ' 300000 covered out of an @totpoblacion of 1200000 gives 25.0.
            sqlCoberturas = sqlCoberturas & "Sum(t1.población) * 100.0 / @totpoblacion AS por, "
            sqlCoberturas = sqlCoberturas & "Sum(t1.mmes)                              AS mmes, "
            ' t2 has one row per brand, so avg(t2.mercado) is simply that brand's total sales. The
            ' CASE returns 0 instead of dividing by zero. For example, 200 sales in a band out of
            ' a brand total of 1000 gives 20.0.
            sqlCoberturas = sqlCoberturas & "case avg(t2.mercado) when 0 then 0 else Sum(t1.mmes) * 100.0 / avg(t2.mercado) end AS porMercado "
            ' Min(radio) puts a code reached from several points of sale into its nearest band
            ' only, so a code reached at 10 and at 25 counts once, in band 10. Avg(poblacion_end)
            ' takes the code's population once, because each point-of-sale row repeats the same
            ' value. Codes with no matching sales get mmes 0 through the LEFT JOIN and Isnull.
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT marca,cp_end, "
            sqlCoberturas = sqlCoberturas & "Min(radio)         AS radio, "
            sqlCoberturas = sqlCoberturas & "Avg(poblacion_end) AS población "
            sqlCoberturas = sqlCoberturas & "FROM #datosCob "
            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner
            sqlCoberturas = sqlCoberturas & "GROUP  BY marca,cp_end) a "
            ' Sales postal codes are left-padded to five characters, the same as CP_END, so 8001
            ' matches '08001'. The CASE maps the short brand spelling back to the long name so
            ' that it equals t1's brand.
            sqlCoberturas = sqlCoberturas & "LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, "
            sqlCoberturas = sqlCoberturas & "CASE A.MARCA WHEN 'Kia' THEN 'KIA MOTORS' ELSE a.MARCA "
            sqlCoberturas = sqlCoberturas & "END AS MARCA, "
            sqlCoberturas = sqlCoberturas & "Isnull(Sum(MMES), 0) AS mmes "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, "

            sqlCoberturas = sqlCoberturas & "           can.canales "
            ' These are comma joins. A sales row counts only if all of these hold: its PRICARID
            ' has a brand in datos that is listed in #Marcas; it belongs to segmentation
            ' segmentacion_empresa with a market in mercados_empresa; and its channel and
            ' subchannel appear in CANAL_SUBCANAL for this product database. mercados_empresa is
            ' pasted inside IN ( ), so it must be a non-empty list.
            sqlCoberturas = sqlCoberturas & "FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg,"
            sqlCoberturas = sqlCoberturas & "               (SELECT distinct CANAL AS CANALES, "
            sqlCoberturas = sqlCoberturas & "                       SUBCANAL, "
            sqlCoberturas = sqlCoberturas & "                       DESGSUBCANAL "
            sqlCoberturas = sqlCoberturas & "                FROM   administracionOnline.dbo.CANAL_SUBCANAL "
            sqlCoberturas = sqlCoberturas & "                WHERE  product = '" + UserInfo.DataBase + "') CAN "
            ' strDesde and strHasta are pasted without quotes, so callers must pass them already
            ' in a form SQL Server can compare with FECHA. Both bounds are inclusive.
            sqlCoberturas = sqlCoberturas & "WHERE  m.FECHA >= " + strDesde + " "
            sqlCoberturas = sqlCoberturas & "       AND seg.mercado IN ( " + mercados_empresa + " ) "
            sqlCoberturas = sqlCoberturas & "AND seg.ID_SEG=" + CStr(segmentacion_empresa) + " "
            sqlCoberturas = sqlCoberturas & "AND seg.PRICARID=m.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.FECHA <= " + strHasta + " "
            sqlCoberturas = sqlCoberturas & "AND m.PRICARID = d.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.CANALES=CAN.CANALES "
            sqlCoberturas = sqlCoberturas & "AND m.SUBCANAL=CAN.DESGSUBCANAL "
            ' The channel comes from the combo index: 0 Particulares, 1 Empresas, 2 both, 3 both
            ' limited to the subchannels in mercadoDepuradoMarca, 4 Rac, 5 all three. Any other
            ' index, such as -1 when nothing is selected, adds no channel filter. The same block
            ' is repeated in all four sales subqueries and must stay identical in each.
            If cmbCanalCalculo.SelectedIndex = 3 Then
                sqlCoberturas = sqlCoberturas & "               AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
                sqlCoberturas = sqlCoberturas & "               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") "
            ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Particulares' "
            ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Empresas' "
            ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
            ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Rac' "
            ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') "
            End If

            ' The postal-code filter is reused for sales: where becomes and, and CP_END becomes
            ' the padded m.CPOST. This gives and RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)
            ' in (select cpost from #t). Replace is case-sensitive, so campoInner must keep these
            ' exact spellings.
            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)")
            sqlCoberturas = sqlCoberturas & "AND d.MARCA=mar.marca) A "
            sqlCoberturas = sqlCoberturas & "GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5), "
            sqlCoberturas = sqlCoberturas & "CASE A.MARCA "
            sqlCoberturas = sqlCoberturas & "WHEN 'Kia' THEN 'KIA MOTORS' "
            sqlCoberturas = sqlCoberturas & "ELSE a.MARCA END) b "
            sqlCoberturas = sqlCoberturas & "ON b.cpost = a.CP_END "
            sqlCoberturas = sqlCoberturas & "AND b.MARCA = a.MARCA) t1, "
            ' t2 sums the brand's sales over all codes that pass the filters, not just the covered
            ' ones. porMercado is therefore a share of the brand's whole market in the selection.
            sqlCoberturas = sqlCoberturas & "(SELECT d.marca, "
            sqlCoberturas = sqlCoberturas & "Sum(mercado) AS mercado "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT CASE A.MARCA "
            sqlCoberturas = sqlCoberturas & "WHEN 'Kia' THEN 'KIA MOTORS' "
            sqlCoberturas = sqlCoberturas & "ELSE a.MARCA "
            sqlCoberturas = sqlCoberturas & "END                  AS MARCA, "
            sqlCoberturas = sqlCoberturas & "Isnull(Sum(MMES), 0) AS mercado "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, "
            sqlCoberturas = sqlCoberturas & "           can.canales "
            sqlCoberturas = sqlCoberturas & "FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, "
            sqlCoberturas = sqlCoberturas & "               (SELECT distinct CANAL AS CANALES, "
            sqlCoberturas = sqlCoberturas & "                       SUBCANAL, "
            sqlCoberturas = sqlCoberturas & "                       DESGSUBCANAL "
            sqlCoberturas = sqlCoberturas & "                FROM   administracionOnline.dbo.CANAL_SUBCANAL "
            sqlCoberturas = sqlCoberturas & "                WHERE  product = '" + UserInfo.DataBase + "') CAN "
            sqlCoberturas = sqlCoberturas & "WHERE  m.FECHA >= " + strDesde + " "
            sqlCoberturas = sqlCoberturas & "AND seg.mercado IN ( " + mercados_empresa + " ) "
            sqlCoberturas = sqlCoberturas & "AND seg.ID_SEG=" + CStr(segmentacion_empresa) + " "
            sqlCoberturas = sqlCoberturas & "AND seg.PRICARID=m.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.FECHA <= " + strHasta + " "
            sqlCoberturas = sqlCoberturas & "AND m.PRICARID = d.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.CANALES=CAN.CANALES "
            sqlCoberturas = sqlCoberturas & "AND m.SUBCANAL=CAN.DESGSUBCANAL "
            If cmbCanalCalculo.SelectedIndex = 3 Then
                sqlCoberturas = sqlCoberturas & "               AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
                sqlCoberturas = sqlCoberturas & "               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") "
            ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Particulares' "
            ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Empresas' "
            ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
            ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Rac' "
            ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') "
            End If

            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)")
            sqlCoberturas = sqlCoberturas & "AND d.MARCA=mar.marca) A "
            sqlCoberturas = sqlCoberturas & "GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5), "
            sqlCoberturas = sqlCoberturas & "CASE A.MARCA "
            sqlCoberturas = sqlCoberturas & "WHEN 'Kia' THEN 'KIA MOTORS' "
            sqlCoberturas = sqlCoberturas & "ELSE a.MARCA "
            sqlCoberturas = sqlCoberturas & "END) d "
            sqlCoberturas = sqlCoberturas & "GROUP  BY d.marca) t2 "
            ' This inner join drops any brand with no t2 row, meaning no sales in the period under
            ' these filters. GROUP BY t1.marca, t1.radio then gives one row per brand and band.
            sqlCoberturas = sqlCoberturas & "WHERE  t1.marca = t2.marca "
            sqlCoberturas = sqlCoberturas & "GROUP  BY t1.marca,t1.radio "
            sqlCoberturas = sqlCoberturas & "ORDER  BY t1.marca,t1.radio "

            ' #datosCob2 repeats #datosCob with network id_redSim. Competitor rows come from the
            ' same GeoRedes table, so only the geo-network brand's coverage differs between the
            ' two result sets.
            sqlCoberturas = sqlCoberturas & "select * "
            sqlCoberturas = sqlCoberturas & "into #datosCob2 "
            sqlCoberturas = sqlCoberturas & "from Cobertura_Marcas_PV "
            sqlCoberturas = sqlCoberturas & "where marca = '" & UserInfo.nombreGeoRedes & "' "
            sqlCoberturas = sqlCoberturas & " and id_red=" & id_redSim & " "
            sqlCoberturas = sqlCoberturas & "union all "
            sqlCoberturas = sqlCoberturas & "select * "
            sqlCoberturas = sqlCoberturas & "from Cobertura_Marcas_GeoRedes "
            sqlCoberturas = sqlCoberturas & "where marca <> '" & UserInfo.nombreGeoRedes & "' "

            ' @totpoblacion is recomputed from #datosCob2 before the 'seleccion' insert, so each
            ' result set's percentages use their own denominator.
            sqlCoberturas = sqlCoberturas & "SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT marca, "
            sqlCoberturas = sqlCoberturas & "cp_end, "
            sqlCoberturas = sqlCoberturas & "Min(radio) AS radio, "
            sqlCoberturas = sqlCoberturas & "Avg(poblacion_end) AS población "
            sqlCoberturas = sqlCoberturas & "FROM #datosCob2 "
            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner
            sqlCoberturas = sqlCoberturas & "GROUP  BY marca, "
            sqlCoberturas = sqlCoberturas & "cp_end) a "

            ' This is the same query as the 'Base' insert, but it reads #datosCob2 and is labelled
            ' 'seleccion'. Any change to one insert has to be made in the other to keep the two
            ' comparable.
            sqlCoberturas = sqlCoberturas & "INSERT INTO [" + UserInfo.bbddVentas + "].dbo.Cobertura "
            sqlCoberturas = sqlCoberturas & "SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'seleccion' as seleccion, upper(t1.marca), "
            sqlCoberturas = sqlCoberturas & "t1.radio, "
            sqlCoberturas = sqlCoberturas & "Sum(t1.población)                         AS población, "
            sqlCoberturas = sqlCoberturas & "Sum(t1.población) * 100.0 / @totpoblacion AS por, "
            sqlCoberturas = sqlCoberturas & "Sum(t1.mmes)                              AS mmes, "
            sqlCoberturas = sqlCoberturas & "case avg(t2.mercado) when 0 then 0 else Sum(t1.mmes) * 100.0 / avg(t2.mercado) end AS porMercado "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT marca,cp_end, "
            sqlCoberturas = sqlCoberturas & "Min(radio)         AS radio, "
            sqlCoberturas = sqlCoberturas & "Avg(poblacion_end) AS población "
            sqlCoberturas = sqlCoberturas & "FROM #datosCob2 "
            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner
            sqlCoberturas = sqlCoberturas & "GROUP  BY marca,cp_end) a "
            sqlCoberturas = sqlCoberturas & "LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, "
            sqlCoberturas = sqlCoberturas & "CASE A.MARCA WHEN 'Kia' THEN 'KIA MOTORS' ELSE a.MARCA "
            sqlCoberturas = sqlCoberturas & "END AS MARCA, "
            sqlCoberturas = sqlCoberturas & "Isnull(Sum(MMES), 0) AS mmes "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, "

            sqlCoberturas = sqlCoberturas & "           can.canales "
            sqlCoberturas = sqlCoberturas & "FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg,"
            sqlCoberturas = sqlCoberturas & "               (SELECT distinct CANAL AS CANALES, "
            sqlCoberturas = sqlCoberturas & "                       SUBCANAL, "
            sqlCoberturas = sqlCoberturas & "                       DESGSUBCANAL "
            sqlCoberturas = sqlCoberturas & "                FROM   administracionOnline.dbo.CANAL_SUBCANAL "
            sqlCoberturas = sqlCoberturas & "                WHERE  product = '" + UserInfo.DataBase + "') CAN "
            sqlCoberturas = sqlCoberturas & "WHERE  m.FECHA >= " + strDesde + " "
            ' The ID_SEG and mercado conditions appear in a different order than in the 'Base'
            ' queries, which does not change the result.
            sqlCoberturas = sqlCoberturas & "AND seg.ID_SEG=" + CStr(segmentacion_empresa) + " "
            sqlCoberturas = sqlCoberturas & "AND seg.mercado IN ( " + mercados_empresa + " ) "
            sqlCoberturas = sqlCoberturas & "AND seg.PRICARID=m.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.FECHA <= " + strHasta + " "
            sqlCoberturas = sqlCoberturas & "AND m.PRICARID = d.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.CANALES=CAN.CANALES "
            sqlCoberturas = sqlCoberturas & "AND m.SUBCANAL=CAN.DESGSUBCANAL "
            If cmbCanalCalculo.SelectedIndex = 3 Then
                sqlCoberturas = sqlCoberturas & "               AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
                sqlCoberturas = sqlCoberturas & "               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") "
            ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Particulares' "
            ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Empresas' "
            ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
            ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Rac' "
            ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') "
            End If

            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)")
            sqlCoberturas = sqlCoberturas & "AND d.MARCA=mar.marca) A "
            sqlCoberturas = sqlCoberturas & "GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5), "
            sqlCoberturas = sqlCoberturas & "CASE A.MARCA "
            sqlCoberturas = sqlCoberturas & "WHEN 'Kia' THEN 'KIA MOTORS' "
            sqlCoberturas = sqlCoberturas & "ELSE a.MARCA END) b "
            sqlCoberturas = sqlCoberturas & "ON b.cpost = a.CP_END "
            sqlCoberturas = sqlCoberturas & "AND b.MARCA = a.MARCA) t1, "
            sqlCoberturas = sqlCoberturas & "(SELECT d.marca, "
            sqlCoberturas = sqlCoberturas & "Sum(mercado) AS mercado "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT CASE A.MARCA "
            sqlCoberturas = sqlCoberturas & "WHEN 'Kia' THEN 'KIA MOTORS' "
            sqlCoberturas = sqlCoberturas & "ELSE a.MARCA "
            sqlCoberturas = sqlCoberturas & "END                  AS MARCA, "
            sqlCoberturas = sqlCoberturas & "Isnull(Sum(MMES), 0) AS mercado "
            sqlCoberturas = sqlCoberturas & "FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, "
            sqlCoberturas = sqlCoberturas & "           can.canales "
            sqlCoberturas = sqlCoberturas & "FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg,"
            sqlCoberturas = sqlCoberturas & "               (SELECT distinct CANAL AS CANALES, "
            sqlCoberturas = sqlCoberturas & "                       SUBCANAL, "
            sqlCoberturas = sqlCoberturas & "                       DESGSUBCANAL "
            sqlCoberturas = sqlCoberturas & "                FROM   administracionOnline.dbo.CANAL_SUBCANAL "
            sqlCoberturas = sqlCoberturas & "                WHERE  product = '" + UserInfo.DataBase + "') CAN "
            sqlCoberturas = sqlCoberturas & "WHERE  m.FECHA >= " + strDesde + " "
            sqlCoberturas = sqlCoberturas & "AND seg.ID_SEG=" + CStr(segmentacion_empresa) + " "
            sqlCoberturas = sqlCoberturas & "AND seg.mercado IN ( " + mercados_empresa + " ) "
            sqlCoberturas = sqlCoberturas & "AND seg.PRICARID=m.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.FECHA <= " + strHasta + " "
            sqlCoberturas = sqlCoberturas & "AND m.PRICARID = d.PRICARID "
            sqlCoberturas = sqlCoberturas & "AND m.CANALES=CAN.CANALES "
            sqlCoberturas = sqlCoberturas & "AND m.SUBCANAL=CAN.DESGSUBCANAL "
            If cmbCanalCalculo.SelectedIndex = 3 Then
                sqlCoberturas = sqlCoberturas & "               AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
                sqlCoberturas = sqlCoberturas & "               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") "
            ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Particulares' "
            ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Empresas' "
            ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares') "
            ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                sqlCoberturas = sqlCoberturas & "AND m.CANALES='Rac' "
            ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                sqlCoberturas = sqlCoberturas & "AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') "
            End If

            If campoInner.Length > 0 Then sqlCoberturas = sqlCoberturas & campoInner.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)")
            sqlCoberturas = sqlCoberturas & "AND d.MARCA=mar.marca) A "
            sqlCoberturas = sqlCoberturas & "GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5), "
            sqlCoberturas = sqlCoberturas & "CASE A.MARCA "
            sqlCoberturas = sqlCoberturas & "WHEN 'Kia' THEN 'KIA MOTORS' "
            sqlCoberturas = sqlCoberturas & "ELSE a.MARCA "
            sqlCoberturas = sqlCoberturas & "END) d "
            sqlCoberturas = sqlCoberturas & "GROUP  BY d.marca) t2 "
            sqlCoberturas = sqlCoberturas & "WHERE  t1.marca = t2.marca "
            sqlCoberturas = sqlCoberturas & "GROUP  BY t1.marca,t1.radio "
            sqlCoberturas = sqlCoberturas & "ORDER  BY t1.marca,t1.radio "


            ' #datosCob, and #t when it was created, are not dropped here. As local temp tables,
            ' they last until the session that ran the batch ends.
            sqlCoberturas = sqlCoberturas & "drop table #datosCob2 "
            sqlCoberturas = sqlCoberturas & "drop table #Marcas "

            ' The whole script is sent as one command through MyReader. Tables named without a
            ' database, such as Cobertura_Marcas_PV, matrix_s and datos, resolve in the database
            ' the command runs against.
            MyReader(sqlCoberturas, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        Catch ex As Exception
            ' Failures from the two rebuilds or from the batch are shown to the user and not
            ' passed on. The caller then carries on as if the calculation had finished.
            MessageBox.Show("Error cargando grid: " + vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try


    End Sub

    ''' <summary>
    ''' idRedAux is typed String, so a numeric network id is converted to text on the call, and the
    ''' DAO sends it as text for SQL Server to convert to int. Any exception is rethrown to the
    ''' caller.
    ''' </summary>
    Public Sub calculaCobertutas(ByVal marcaRed As String, ByVal idRedAux As String, ByVal nombreRedAux As String)
        Try
            calculaCobertutasDAO(marcaRed, idRedAux, nombreRedAux)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
