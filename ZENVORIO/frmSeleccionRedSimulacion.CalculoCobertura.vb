Imports System.Text
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports PELRAVEL_Base
Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

#Region "COBERTURA"
    ''' <summary>
    ''' Writes coverage rows for the current user into the Cobertura table of the sales database by
    ''' building one SQL batch and sending it in a single call. The batch builds a "seleccion" set
    ''' for the regions in sqlCpost only when they differ from the brand's default regions, and it
    ''' always builds a "Base" set for the default regions. Each row gives, per brand and radius,
    ''' the population reached, its share of the per-brand average population, the sales between
    ''' strDesde and strHasta, and their share of the whole market.
    ''' </summary>
    Private Sub calcularCobertura(ByVal strDesde As String, ByVal strHasta As String, ByVal sqlCpost As String)
        Try
            Dim sqlCpostRegiones As String = ""
            Dim sqlTerritorioto As String = ""
            Dim strSql As New System.Text.StringBuilder ' para los cp de las regiones seleccionadas en cobertura
            calculaCobertutas(UserInfo.nombreGeoRedes, id_red, cmbRedes.EditValue)
            strSql.Append("DECLARE @totpoblacion INT ")
            strSql.Append("DECLARE @mercado int ")
            ' Removing the user's earlier rows first means each run replaces that user's coverage
            ' instead of adding to it, and the filter leaves other users' rows alone.
            strSql.Append("DELETE FROM [" & UserInfo.bbddVentas & "].dbo.Cobertura where ID_USUARIO='" & TextoSql(UserInfo.IdUser) & "' ")
            ' tengo que coger los datos de las marcas tanto de las geo redes como las del propio
            strSql.Append("select * ")
            ' #datosCob takes the rows for the user's own geo-network name, limited to the current
            ' id_red, from Cobertura_Marcas_PV, plus every other brand's rows from
            ' Cobertura_Marcas_GeoRedes. UNION ALL with SELECT * needs both tables to have the
            ' same columns in the same order.
            strSql.Append("into #datosCob ")
            strSql.Append("from Cobertura_Marcas_PV ")
            strSql.Append("where marca = '" & UserInfo.nombreGeoRedes & "' ")
            strSql.Append(" and id_red=" & id_red & " ")
            strSql.Append("union all ")
            strSql.Append("select * ")
            strSql.Append("from Cobertura_Marcas_GeoRedes ")
            strSql.Append("where marca <> '" & UserInfo.nombreGeoRedes & "' ")

            strSql.Append("Select marca ")
            ' #Marcas holds the brand names whose sales are counted: the user's competitor brands
            ' plus the user's own brand, which is added below.
            strSql.Append("into #Marcas ")
            strSql.Append("FROM administracionOnline.[dbo].[usrMarcasCompetenciaOnline] ")
            strSql.Append("WHERE  IdUser = '" & TextoSql(UserInfo.IdUser) & "' ")
            Dim cadenaKIA As String
            ' The own brand is stored in upper case. "KIA MOTORS" is first turned into "Kia", so
            ' it ends up as "KIA", while any other name, such as "Seat", becomes "SEAT".
            Select Case UserInfo.NombreMarcaVentas
                Case Is = "KIA MOTORS"
                    cadenaKIA = "Kia"
                Case Else
                    cadenaKIA = UserInfo.NombreMarcaVentas.ToUpper
            End Select
            strSql.Append("INSERT INTO #Marcas values ('" & cadenaKIA.ToUpper & "') ")

            ' When the chosen postcodes equal the brand's default ones, the "seleccion" rows would
            ' repeat the "Base" rows, so only the Base part below is built.
            If Not sqlCpost = sqlCpostRegionesDefectoMarca Then
                'si no son iguales es que ha cambiado el cp con lo que hay que calcular los datos de mmes y poblacion

                ' saco los cpost de las regiones seleccionadas en cobertura para poner en el where
                If Not sqlCpost = "" Then   ' por si se han quitado todas
                    ' sqlCpost is placed raw inside IN (...), so it must already be a valid
                    ' comma-separated list of postcode values, and #t keeps each matching postcode
                    ' once. With an empty sqlCpost no #t is made, and the selection covers every
                    ' postcode in #datosCob.
                    sqlTerritorioto = " SELECT DISTINCT CPOST INTO #t FROM administracionOnline.dbo.territorio_7 where cpost in (" & sqlCpost & ") "

                    ' This filter is appended to the population queries and, in rewritten form, to
                    ' the sales queries further down.
                    sqlCpostRegiones = " where CP_END in (select cpost from #t) "
                End If

                ' siempre habra algo de cpost porque sino no se puede acceder hasta aqui fijo
                If sqlTerritorioto.Length > 0 Then  ' si las regiones no son todas las posibles, es decir no me han dado al 
                    'Todos, si me han dado me creash la tabla de territorio entera.
                    strSql.Append(sqlTerritorioto)
                End If
                ' Population is first reduced to one row per brand and postcode, keeping the
                ' smallest radius and the average population, and is then summed and divided by
                ' the number of brands. For example, brand A with 300 and brand B with 500 over
                ' their postcodes give @totpoblacion = 800 / 2 = 400.
                strSql.Append("SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) ")
                strSql.Append("FROM   (SELECT marca, ")
                strSql.Append("cp_end, ")
                strSql.Append("Min(radio) AS radio, ")
                strSql.Append("Avg(poblacion_end) AS población ")
                strSql.Append("FROM #datosCob ")
                If sqlCpostRegiones.Length > 0 Then
                    strSql.Append(sqlCpostRegiones)
                End If
                strSql.Append("GROUP  BY marca, ")
                strSql.Append("cp_end) a ")
                strSql.Append("INSERT INTO [" & UserInfo.bbddVentas & "].dbo.Cobertura ")
                strSql.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'seleccion' as seleccion, upper(t1.marca), ")
                strSql.Append("t1.radio, ")
                strSql.Append("Sum(t1.población)                         AS población, ")
                ' Shares are percentages of that average, so a brand-and-radius group with
                ' population 120 against 400 gives 30.0. Multiplying by 100.0 first keeps the
                ' result decimal.
                strSql.Append("Sum(t1.población) * 100.0 / @totpoblacion AS por, ")
                strSql.Append("Sum(t1.mmes)                              AS mmes, ")
                ' A zero market total yields 0 instead of a division by zero. Otherwise, for
                ' example, 50 sales against a market of 200 give 25.0.
                strSql.Append("case t2.mercado when 0 then 0 else Sum(t1.mmes) * 100.0 / t2.mercado end AS porMercado ")
                ' Isnull gives 0 sales to postcodes for which the LEFT JOIN below found no sales,
                ' so every covered postcode still counts its population.
                strSql.Append("FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes ")
                strSql.Append("FROM   (SELECT marca,cp_end, ")
                strSql.Append("Min(radio)         AS radio, ")
                strSql.Append("Avg(poblacion_end) AS población ")
                strSql.Append("FROM #datosCob ")
                If sqlCpostRegiones.Length > 0 Then
                    strSql.Append(sqlCpostRegiones)
                End If
                strSql.Append("GROUP  BY marca,cp_end) a ")
                ' Sales postcodes are padded to five characters to match cp_end, so 8001 becomes
                ' '08001'.
                strSql.Append("LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, ")
                strSql.Append("Isnull(Sum(MMES), 0) AS mmes ")
                strSql.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
                strSql.Append("           can.canales ")
                ' Sales rows are kept only for brands in #Marcas, for the company's segmentation
                ' and markets, and for the channel and subchannel pairs defined for the current
                ' product.
                strSql.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg,")
                strSql.Append("               (SELECT distinct CANAL AS CANALES, ")
                strSql.Append("                       SUBCANAL, ")
                strSql.Append("                       DESGSUBCANAL ")
                strSql.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
                strSql.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
                ' strDesde and strHasta are appended without quotes, so they must arrive as ready
                ' SQL literals, such as the quoted yyyyMMdd strings built by
                ' calcularIntervaloFechasVentas.
                strSql.Append("WHERE  m.FECHA >= " & strDesde & " ")
                strSql.Append("AND m.FECHA <= " & strHasta & " ")
                strSql.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
                ' mercados_empresa goes straight into IN (...), so it must be a non-empty quoted
                ' list such as 'A','B'.
                strSql.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
                strSql.Append("AND seg.PRICARID=m.PRICARID ")
                strSql.Append("AND m.PRICARID = d.PRICARID ")
                strSql.Append("AND m.CANALES=CAN.CANALES ")
                strSql.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
                ' The channel choice maps to filters: 0 is Particulares, 1 is Empresas, 2 is both,
                ' 3 is both limited to the subchannels in mercadoDepuradoMarca, 4 is Rac and 5 is
                ' all three. Any other index adds no channel filter. The same mapping is repeated
                ' in the three other sales subqueries and must be kept in step with this one.
                If cmbCanalCalculo.SelectedIndex = 3 Then
                    strSql.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                    strSql.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")

                ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                    strSql.Append("AND m.CANALES='Particulares' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                    strSql.Append("AND m.CANALES='Empresas' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                    strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                    strSql.Append("AND m.CANALES='Rac' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                    strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
                End If

                If sqlCpostRegiones.Length > 0 Then
                    ' The region filter is reused here by turning "where" into "and" and comparing
                    ' the padded m.CPOST. This gives, for example, " and RIGHT('00000' +
                    ' CONVERT(VARCHAR(5), m.CPOST), 5) in (select cpost from #t) ".
                    strSql.Append(sqlCpostRegiones.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
                End If
                strSql.Append(" AND d.MARCA=mar.marca) A ")

                strSql.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) b ")
                ' The comma joins t1 with t2, a single row holding the market total, so every
                ' brand row sees the same total.
                strSql.Append("ON b.cpost = a.CP_END ) t1, ")
                ' t2 applies the same date, segmentation, channel and region filters as the sales
                ' in t1, summing per postcode first and then over all postcodes.
                strSql.Append("(SELECT Sum(mercado) AS mercado ")
                strSql.Append("FROM   (SELECT Isnull(Sum(MMES), 0) AS mercado ")
                strSql.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
                strSql.Append("           can.canales ")
                strSql.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, ")
                strSql.Append("               (SELECT distinct CANAL AS CANALES, ")
                strSql.Append("                       SUBCANAL, ")
                strSql.Append("                       DESGSUBCANAL ")
                strSql.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
                strSql.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
                strSql.Append("WHERE  m.FECHA >= " & strDesde & " ")
                strSql.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
                strSql.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
                strSql.Append("AND seg.PRICARID=m.PRICARID ")
                strSql.Append("AND m.FECHA <= " & strHasta & " ")
                strSql.Append("AND m.PRICARID = d.PRICARID ")
                strSql.Append("AND m.CANALES=CAN.CANALES ")
                strSql.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
                If cmbCanalCalculo.SelectedIndex = 3 Then
                    strSql.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                    strSql.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
                ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                    strSql.Append("AND m.CANALES='Particulares' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                    strSql.Append("AND m.CANALES='Empresas' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                    strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                    strSql.Append("AND m.CANALES='Rac' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                    strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
                End If

                If sqlCpostRegiones.Length > 0 Then
                    strSql.Append(sqlCpostRegiones.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
                End If
                strSql.Append("AND d.MARCA=mar.marca) A ")
                strSql.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) d) t2 ")
                ' t2.mercado is in the GROUP BY so that the SELECT can read it, and because it is
                ' a single value it does not split the groups.
                strSql.Append("GROUP  BY t1.marca,t1.radio,t2.mercado ")
                strSql.Append("ORDER  BY t1.marca,t1.radio ")

            End If

            ' BASE       ********************************************************************************************************


            sqlCpostRegiones = ""
            ' Both strings are reset so that the Base part never reuses the selection's region
            ' filter when the default list is empty.
            sqlTerritorioto = ""
            ' saco los cpost de las regiones seleccionadas en cobertura para poner en el where
            If Not sqlCpostRegionesDefectoMarca = "" Then   ' por si se han quitado todas
                ' A different temporary table name is needed because #t may already exist in the
                ' same batch from the selection part.
                sqlTerritorioto = "SELECT DISTINCT CPOST INTO #t_completo FROM administracionOnline.dbo.territorio_7 where cpost in (" & sqlCpostRegionesDefectoMarca & ") "
                sqlCpostRegiones = "where CP_END in (select cpost from #t_completo) "
            End If

            ' siempre habra algo de cpost porque sino no se puede acceder hasta aqui fijo
            If sqlTerritorioto.Length > 0 Then  ' si las regiones no son todas las posibles, es decir no me han dado al 
                'Todos, si me han dado me creash la tabla de territorio entera.
                strSql.Append(sqlTerritorioto)
            End If
            ' From here the queries repeat the selection part with the default-region filter.
            ' @totpoblacion is recomputed, so Base shares are measured against the default
            ' regions' population.
            strSql.Append("SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) ")
            strSql.Append("FROM   (SELECT marca, ")
            strSql.Append("cp_end, ")
            strSql.Append("Min(radio) AS radio, ")
            strSql.Append("Avg(poblacion_end) AS población ")
            strSql.Append("FROM #datosCob ")
            If sqlCpostRegiones.Length > 0 Then
                strSql.Append(sqlCpostRegiones)
            End If
            strSql.Append(" GROUP  BY marca, ")
            strSql.Append("cp_end) a ")
            strSql.Append("INSERT INTO [" & UserInfo.bbddVentas & "].dbo.Cobertura ")
            ' Rows tagged 'Base' are always written, whatever the selection.
            strSql.Append("SELECT '" & TextoSql(UserInfo.IdUser) & "' as ID_USUARIO, 'Base' as seleccion, upper(t1.marca), ")
            strSql.Append("t1.radio, ")
            strSql.Append("Sum(t1.población)                         AS población, ")
            strSql.Append("Sum(t1.población) * 100.0 / @totpoblacion AS por, ")
            strSql.Append("Sum(t1.mmes)                              AS mmes, ")
            strSql.Append("case t2.mercado when 0 then 0 else Sum(t1.mmes) * 100.0 / t2.mercado end AS porMercado ")
            strSql.Append("FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes ")
            strSql.Append("FROM   (SELECT marca,cp_end, ")
            strSql.Append("Min(radio)         AS radio, ")
            strSql.Append("Avg(poblacion_end) AS población ")
            strSql.Append("FROM #datosCob ")
            If sqlCpostRegiones.Length > 0 Then
                strSql.Append(sqlCpostRegiones)
            End If
            strSql.Append(" GROUP  BY marca,cp_end) a ")
            strSql.Append("LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, ")
            strSql.Append("Isnull(Sum(MMES), 0) AS mmes ")
            strSql.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
            strSql.Append("           can.canales ")
            strSql.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, ")
            strSql.Append("               (SELECT distinct CANAL AS CANALES, ")
            strSql.Append("                       SUBCANAL, ")
            strSql.Append("                       DESGSUBCANAL ")
            strSql.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
            strSql.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
            strSql.Append("WHERE  m.FECHA >= " & strDesde & " ")
            strSql.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
            strSql.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
            strSql.Append("AND seg.PRICARID=m.PRICARID ")
            strSql.Append("AND m.FECHA <= " & strHasta & " ")
            strSql.Append("AND m.PRICARID = d.PRICARID ")
            strSql.Append("AND m.CANALES=CAN.CANALES ")
            strSql.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
            If cmbCanalCalculo.SelectedIndex = 3 Then
                strSql.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                strSql.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
            ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                strSql.Append("AND m.CANALES='Particulares' ")
            ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                strSql.Append("AND m.CANALES='Empresas' ")
            ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
            ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                strSql.Append("AND m.CANALES='Rac' ")
            ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
            End If

            If sqlCpostRegiones.Length > 0 Then
                strSql.Append(sqlCpostRegiones.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
            End If
            strSql.Append("AND d.MARCA=mar.marca) A ")
            strSql.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) b ")
            strSql.Append("ON b.cpost = a.CP_END) t1, ")
            strSql.Append("(SELECT Sum(mercado) AS mercado ")
            strSql.Append("FROM   (SELECT Isnull(Sum(MMES), 0) AS mercado ")
            strSql.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
            strSql.Append("           can.canales ")
            strSql.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, ")
            strSql.Append("               (SELECT distinct CANAL AS CANALES, ")
            strSql.Append("                       SUBCANAL, ")
            strSql.Append("                       DESGSUBCANAL ")
            strSql.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
            strSql.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
            strSql.Append("WHERE  m.FECHA >= " & strDesde & " ")
            strSql.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
            strSql.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
            strSql.Append("AND seg.PRICARID=m.PRICARID ")
            strSql.Append("AND m.FECHA <= " & strHasta & " ")
            strSql.Append("AND m.PRICARID = d.PRICARID ")
            strSql.Append("AND m.CANALES=CAN.CANALES ")
            strSql.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
            If cmbCanalCalculo.SelectedIndex = 3 Then
                strSql.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                strSql.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
            ElseIf cmbCanalCalculo.SelectedIndex = 0 Then
                strSql.Append("AND m.CANALES='Particulares' ")
            ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                strSql.Append("AND m.CANALES='Empresas' ")
            ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
            ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                strSql.Append("AND m.CANALES='Rac' ")
            ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                strSql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
            End If

            If sqlCpostRegiones.Length > 0 Then
                strSql.Append(sqlCpostRegiones.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
            End If
            strSql.Append("AND d.MARCA=mar.marca) A ")
            strSql.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) d) t2 ")
            strSql.Append("GROUP  BY t1.marca,t1.radio,t2.mercado ")
            strSql.Append("ORDER  BY t1.marca,t1.radio ")


            ' fin de la base, ahora queda ejecutar el punto de las dos querys
            strSql.Append("drop table #datosCob ")
            ' #datosCob and #Marcas are dropped at the end of the batch, after both parts have
            ' read them.
            strSql.Append("drop table #Marcas ")
            ' The whole text runs as one batch, which is why the temporary tables and the
            ' @totpoblacion variable declared at the top stay visible to every later statement.
            WebDs.MyReader(strSql.ToString(), True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
            ' codigo hecho para que se cargue todos los datos.


        Catch ex As Exception
            ' Any exception from building or running the batch is shown in a message box, and the
            ' method then ends without retrying.
            MessageBox.Show("Error cargando grid: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

#End Region

End Class
