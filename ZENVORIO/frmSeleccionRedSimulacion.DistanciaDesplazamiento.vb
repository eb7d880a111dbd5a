Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.DXMenu
Imports DevExpress.XtraEditors.Repository
Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds one T-SQL batch that refills this user's rows in the Cobertura table of the sales
    ''' database, then sends it in a single call. Per brand and coverage radius it stores population
    ''' covered, its share of total population, registrations, and their share of the market.
    ''' strDesde and strHasta are pasted verbatim into the FECHA comparisons, so they must already
    ''' be valid SQL literal text. sqlCpost is a comma-separated postcode list pasted inside IN
    ''' (...).
    ''' </summary>
    Private Sub calcularDistanciaDesplazamiento(ByVal strDesde As String, ByVal strHasta As String, ByVal sqlCpost As String)
        Try
            ' Both fragments stay empty unless a postcode list applies. Every use below checks
            ' Length > 0, so an empty list adds no postcode filter at all.
            Dim sqlCpostOrigen As String = ""
            Dim sqlCpostDestino As String = ""
            ' All statements go into one batch. @totpoblacion is batch-scoped and the temp tables
            ' live for the session, so splitting the text into separate calls would lose them
            ' between steps.
            Dim sSQL As New System.Text.StringBuilder
            ' @totpoblacion is assigned by a SELECT before each INSERT below and used as the
            ' denominator of the por column.
            sSQL.Append("DECLARE @totpoblacion INT ")
            sSQL.Append("DECLARE @mercado int ")

            ' Clears only this user's previous rows, so the 'seleccion' and 'Base' rows inserted
            ' later replace them instead of piling up.
            sSQL.Append("DELETE FROM [" + UserInfo.bbddVentas + "].dbo.Cobertura where ID_USUARIO='" + TextoSql(UserInfo.IdUser) + "' ")

            ' #datosCob holds the own brand's coverage rows for the current network, plus every
            ' other brand's rows from the GeoRedes table. SELECT * with UNION ALL requires both
            ' tables to have matching column lists, and duplicate rows are kept.
            sSQL.Append("select * ")
            sSQL.Append("into #datosCob ")
            sSQL.Append("from Cobertura_Marcas_PV ")
            sSQL.Append("where marca = '" + UserInfo.nombreGeoRedes + "' ")
            ' id_red is a form field concatenated as a number, without quotes.
            sSQL.Append(" and id_red=" & id_red & " ")
            sSQL.Append("union all ")
            sSQL.Append("select * ")
            sSQL.Append("from Cobertura_Marcas_GeoRedes ")
            sSQL.Append("where marca <> '" + UserInfo.nombreGeoRedes + "' ")

            ' #Marcas holds the competitor brands configured for this user; the own brand is added
            ' below. Registrations are counted only for brands in this table (d.MARCA =
            ' mar.marca).
            sSQL.Append("Select marca ")
            sSQL.Append("into #Marcas ")
            sSQL.Append("FROM administracionOnline.[dbo].[usrMarcasCompetenciaOnline] ")
            sSQL.Append("WHERE  IdUser = '" + TextoSql(UserInfo.IdUser) + "' ")


            ' Converts the sales brand name to the spelling used in the registration data. One
            ' name has an explicit mapping; any other name is uppercased, for example "Seat"
            ' becomes "SEAT".
            Dim marcaMercado As String
            Select Case UserInfo.NombreMarcaVentas
                Case "KIA MOTORS"
                    marcaMercado = "Kia"
                Case Else
                    marcaMercado = UserInfo.NombreMarcaVentas.ToUpper()
            End Select

            sSQL.Append("INSERT INTO #Marcas values ('" + marcaMercado + "') ")
            ' The 'seleccion' rows are built only when the chosen postcodes differ from the
            ' brand's default regions. When they are equal, only the 'Base' rows are written. A
            ' non-default but empty sqlCpost still runs this block, with no postcode filter.
            If sqlCpost <> sqlCpostRegionesDefectoMarca Then
                If sqlCpost <> "" Then
                    ' #t keeps the distinct valid postcodes from the territory table that appear
                    ' in the list. The filter text in sqlCpostOrigen is reused against #datosCob
                    ' on CP_END and, rewritten, against matrix_s.
                    sqlCpostDestino = " SELECT DISTINCT CPOST INTO #t FROM administracionOnline.dbo.territorio_7 where cpost in (" & sqlCpost & ") "
                    sqlCpostOrigen = " where CP_END in (select cpost from #t) "
                End If
                If sqlCpostDestino.Length > 0 Then
                    sSQL.Append(sqlCpostDestino)
                End If
                ' Per brand and postcode it takes the average population (poblacion_end) and the
                ' smallest radius, then divides the sum by the number of brands. Example: brand A
                ' covers postcodes of 1000 and 500, brand B only the 1000 one, so
                ' (1000+500+1000)/2 = 1250.
                sSQL.Append("SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) ")
                sSQL.Append("FROM   (SELECT marca, ")
                sSQL.Append("cp_end, ")
                sSQL.Append("Min(radio) AS radio, ")
                sSQL.Append("Avg(poblacion_end) AS población ")
                sSQL.Append("FROM #datosCob ")
                If sqlCpostOrigen.Length > 0 Then
                    sSQL.Append(sqlCpostOrigen)
                End If

                sSQL.Append("GROUP  BY marca, ")
                sSQL.Append("cp_end) a ")
                ' Inserts one row per brand and radius. Example: population 625 against
                ' @totpoblacion 1250 gives por 50.0. porMercado is set to 0 when the market total
                ' is 0.
                sSQL.Append("INSERT INTO [" + UserInfo.bbddVentas + "].dbo.Cobertura ")
                sSQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'seleccion' as seleccion, t1.marca, ")
                sSQL.Append("t1.radio, ")
                sSQL.Append("Sum(t1.población)                         AS población, ")
                sSQL.Append("Sum(t1.población) * 100.0 / @totpoblacion AS por, ")
                sSQL.Append("Sum(t1.mmes)                              AS mmes, ")
                sSQL.Append("case t2.mercado when 0 then 0 else Sum(t1.mmes) * 100.0 / t2.mercado end AS porMercado ")
                ' t1 is each brand and postcode coverage row with its registrations attached.
                ' Postcodes with no registrations get mmes 0 through Isnull after the LEFT JOIN.
                sSQL.Append("FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes ")

                'Begin Matriculaciones de la marca en el cpost
                sSQL.Append("FROM   (SELECT marca,cp_end, ")
                sSQL.Append("Min(radio)         AS radio, ")
                sSQL.Append("Avg(poblacion_end) AS población ")
                sSQL.Append("FROM #datosCob ")
                If sqlCpostOrigen.Length > 0 Then
                    sSQL.Append(sqlCpostOrigen)
                End If
                sSQL.Append("GROUP  BY marca,cp_end) a ")

                ' Registration postcodes are padded to five characters so they compare with CP_END
                ' text. For example, 8001 becomes '08001'. The join below is on postcode only, so
                ' each row receives the registrations of all #Marcas brands in that postcode.
                sSQL.Append("LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, ")
                sSQL.Append("Isnull(Sum(MMES), 0) AS mmes ")
                sSQL.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
                sSQL.Append("           can.canales ")
                ' The comma joins are cross joins, narrowed by the WHERE conditions that follow.
                ' CAN lists the distinct channel and subchannel pairs for the current product
                ' database.
                sSQL.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg,")
                'Condicion canal
                sSQL.Append("               (SELECT distinct CANAL AS CANALES, ")
                sSQL.Append("                       SUBCANAL, ")
                sSQL.Append("                       DESGSUBCANAL ")
                sSQL.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
                sSQL.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
                'end

                sSQL.Append("WHERE  m.FECHA >= " + strDesde + " ")
                sSQL.Append("AND m.FECHA <= " + strHasta + " ")
                ' Keeps only vehicle ids that belong to the company segmentation and to one of its
                ' listed markets.
                sSQL.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
                sSQL.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
                sSQL.Append("AND seg.PRICARID=m.PRICARID ")
                sSQL.Append("AND m.PRICARID = d.PRICARID ")
                'Condicion canal
                sSQL.Append("AND m.CANALES=CAN.CANALES ")
                sSQL.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
                ' Combo index to channel filter: 0 is Particulares, 1 is Empresas, 2 is both, 3 is
                ' both limited to the subchannels in mercadoDepuradoMarca, 4 is Rac, and 5 is all
                ' three. Any other index adds no extra channel filter. The same mapping is
                ' repeated in four places, and all four must stay in sync.
                If cmbCanalCalculo.SelectedIndex = 3 Then
                    sSQL.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                    sSQL.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
                Else
                    If cmbCanalCalculo.SelectedIndex = 0 Then
                        sSQL.Append("AND m.CANALES='Particulares' ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                        sSQL.Append("AND m.CANALES='Empresas' ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                        sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                        sSQL.Append("AND m.CANALES='Rac' ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                        sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
                    End If
                End If
                'end
                'la 24/08/2021 no lleva el join m.cpost con cp_end
                If sqlCpostOrigen.Length > 0 Then
                    ' Turns the coverage filter into an extra condition on the padded m.CPOST.
                    ' Replace is case-sensitive, so this depends on the fragment containing
                    ' exactly the lowercase "where" and the uppercase "CP_END" written above.
                    sSQL.Append(sqlCpostOrigen.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
                End If
                sSQL.Append(" AND d.MARCA=mar.marca) A ")

                sSQL.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) b ")
                ' t1 is cross joined with t2, a single-row table holding the market total, so
                ' every t1 row sees the same mercado value.
                sSQL.Append("ON b.cpost = a.CP_END ) t1, ")

                'End mtriculaciones de la marca en el cpost

                'mtriculaciones de la marca en el total
                sSQL.Append("(SELECT Sum(mercado) AS mercado ")
                sSQL.Append("FROM   (SELECT Isnull(Sum(MMES), 0) AS mercado ")

                sSQL.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
                sSQL.Append("           can.canales ")
                sSQL.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, ")
                'Condicion canal
                sSQL.Append("               (SELECT distinct CANAL AS CANALES, ")
                sSQL.Append("                       SUBCANAL, ")
                sSQL.Append("                       DESGSUBCANAL ")
                sSQL.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
                sSQL.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
                '' end
                sSQL.Append("WHERE  m.FECHA >= " + strDesde + " ")
                sSQL.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
                sSQL.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
                sSQL.Append("AND seg.PRICARID=m.PRICARID ")

                sSQL.Append("AND m.FECHA <= " + strHasta + " ")
                sSQL.Append("AND m.PRICARID = d.PRICARID ")
                'Condicion canal
                sSQL.Append("AND m.CANALES=CAN.CANALES ")
                sSQL.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
                If cmbCanalCalculo.SelectedIndex = 3 Then
                    sSQL.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                    sSQL.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
                Else
                    If cmbCanalCalculo.SelectedIndex = 0 Then
                        sSQL.Append("AND m.CANALES='Particulares' ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                        sSQL.Append("AND m.CANALES='Empresas' ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                        sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                        sSQL.Append("AND m.CANALES='Rac' ")
                    ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                        sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
                    End If
                End If
                'end
                If sqlCpostOrigen.Length > 0 Then
                    sSQL.Append(sqlCpostOrigen.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
                End If

                sSQL.Append("AND d.MARCA=mar.marca) A ")
                sSQL.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) d) t2 ")

                ' t2.mercado is in the GROUP BY because the CASE uses it outside an aggregate. t2
                ' has one row, so this does not split the groups.
                sSQL.Append("GROUP  BY t1.marca,t1.radio,t2.mercado ")
                sSQL.Append("ORDER  BY t1.marca,t1.radio ")
            End If
            ' Resets the fragments so the Base block does not inherit the selection's postcode
            ' filter.
            sqlCpostOrigen = ""
            sqlCpostDestino = ""
            'inserto defecto marca
            If sqlCpostRegionesDefectoMarca <> "" Then
                sqlCpostDestino = "SELECT DISTINCT CPOST INTO #t_completo FROM administracionOnline.dbo.territorio_7 where cpost in (" & sqlCpostRegionesDefectoMarca & ") "
                sqlCpostOrigen = "where CP_END in (select cpost from #t_completo) "
            End If

            If sqlCpostDestino.Length > 0 Then
                sSQL.Append(sqlCpostDestino)
            End If
            ' Recomputes @totpoblacion over the default region set, overwriting the value used for
            ' the selection rows.
            sSQL.Append("SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) ")
            sSQL.Append("FROM   (SELECT marca, ")
            sSQL.Append("cp_end, ")
            sSQL.Append("Min(radio) AS radio, ")
            sSQL.Append("Avg(poblacion_end) AS población ")
            sSQL.Append("FROM #datosCob ")
            If sqlCpostOrigen.Length > 0 Then
                sSQL.Append(sqlCpostOrigen)
            End If

            sSQL.Append(" GROUP  BY marca, ")

            sSQL.Append("cp_end) a ")
            sSQL.Append("INSERT INTO [" + UserInfo.bbddVentas + "].dbo.Cobertura ")
            ' The 'Base' tag keeps these rows apart from the 'seleccion' rows stored for the same
            ' user in the same table.
            sSQL.Append("SELECT '" + TextoSql(UserInfo.IdUser) + "' as ID_USUARIO, 'Base' as seleccion, t1.marca, ")
            sSQL.Append("t1.radio, ")
            sSQL.Append("Sum(t1.población)                         AS población, ")
            sSQL.Append("Sum(t1.población) * 100.0 / @totpoblacion AS por, ")
            sSQL.Append("Sum(t1.mmes)                              AS mmes, ")
            sSQL.Append("case t2.mercado when 0 then 0 else Sum(t1.mmes) * 100.0 / t2.mercado end AS porMercado ")
            sSQL.Append("FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes ")

            'Begin Matriculaciones de la marca en el cpost
            sSQL.Append("FROM   (SELECT marca,cp_end, ")
            sSQL.Append("Min(radio)         AS radio, ")
            sSQL.Append("Avg(poblacion_end) AS población ")
            sSQL.Append("FROM #datosCob ")
            If sqlCpostOrigen.Length > 0 Then
                sSQL.Append(sqlCpostOrigen)
            End If
            ' The leading space keeps GROUP BY separate from the end of the filter fragment or
            ' from FROM #datosCob.
            sSQL.Append(" GROUP  BY marca,cp_end) a ")

            ' These are the same padded-postcode registration totals as in the selection block,
            ' here filtered by the default regions.
            sSQL.Append("LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, ")
            sSQL.Append("Isnull(Sum(MMES), 0) AS mmes ")
            sSQL.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
            sSQL.Append("           can.canales ")
            sSQL.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, ")
            'Condicion canal
            sSQL.Append("               (SELECT distinct CANAL AS CANALES, ")
            sSQL.Append("                       SUBCANAL, ")
            sSQL.Append("                       DESGSUBCANAL ")
            sSQL.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
            sSQL.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
            '' end
            sSQL.Append("WHERE  m.FECHA >= " + strDesde + " ")
            sSQL.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
            sSQL.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
            sSQL.Append("AND seg.PRICARID=m.PRICARID ")
            sSQL.Append("AND m.FECHA <= " + strHasta + " ")
            sSQL.Append("AND m.PRICARID = d.PRICARID ")
            'Condicion canal
            sSQL.Append("AND m.CANALES=CAN.CANALES ")
            sSQL.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
            ' Same channel mapping as in the selection block.
            If cmbCanalCalculo.SelectedIndex = 3 Then
                sSQL.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                sSQL.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
            Else
                If cmbCanalCalculo.SelectedIndex = 0 Then
                    sSQL.Append("AND m.CANALES='Particulares' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                    sSQL.Append("AND m.CANALES='Empresas' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                    sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                    sSQL.Append("AND m.CANALES='Rac' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                    sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
                End If
            End If
            'end
            'la 24/08/2021 no lleva el join m.cpost con cp_end
            If sqlCpostOrigen.Length > 0 Then
                ' Same case-sensitive rewrite as above, now pointing at #t_completo.
                sSQL.Append(sqlCpostOrigen.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
            End If
            sSQL.Append("AND d.MARCA=mar.marca) A ")

            sSQL.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) b ")
            ' Closes t1 for the Base rows; the comma starts the cross join with the single-row
            ' market total.
            sSQL.Append("ON b.cpost = a.CP_END) t1, ")

            'End mtriculaciones de la marca en el cpost

            'mtriculaciones de la marca en el total
            sSQL.Append("(SELECT Sum(mercado) AS mercado ")
            sSQL.Append("FROM   (SELECT Isnull(Sum(MMES), 0) AS mercado ")

            sSQL.Append("FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA, ")
            sSQL.Append("           can.canales ")
            sSQL.Append("FROM   matrix_s m,datos d, #Marcas mar, Seg_Id_Segmentaciones seg, ")
            'Condicion canal
            sSQL.Append("               (SELECT distinct CANAL AS CANALES, ")
            sSQL.Append("                       SUBCANAL, ")
            sSQL.Append("                       DESGSUBCANAL ")
            sSQL.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
            sSQL.Append("                WHERE  product = '" & UserInfo.DataBase & "') CAN ")
            '' end
            sSQL.Append("WHERE  m.FECHA >= " + strDesde + " ")
            sSQL.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
            sSQL.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
            sSQL.Append("AND seg.PRICARID=m.PRICARID ")
            sSQL.Append("AND m.FECHA <= " + strHasta + " ")
            sSQL.Append("AND m.PRICARID = d.PRICARID ")
            'Condicion canal
            sSQL.Append("AND m.CANALES=CAN.CANALES ")
            sSQL.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
            ' This is the fourth copy of the channel mapping, used for the Base market total.
            If cmbCanalCalculo.SelectedIndex = 3 Then
                sSQL.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                sSQL.Append("               AND can.subcanal IN ( " & mercadoDepuradoMarca & ") ")
            Else
                If cmbCanalCalculo.SelectedIndex = 0 Then
                    sSQL.Append("AND m.CANALES='Particulares' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 1 Then
                    sSQL.Append("AND m.CANALES='Empresas' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 2 Then
                    sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
                ElseIf cmbCanalCalculo.SelectedIndex = 4 Then
                    sSQL.Append("AND m.CANALES='Rac' ")
                ElseIf cmbCanalCalculo.SelectedIndex = 5 Then
                    sSQL.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
                End If
            End If
            'end
            If sqlCpostOrigen.Length > 0 Then
                sSQL.Append(sqlCpostOrigen.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)"))
            End If
            sSQL.Append("AND d.MARCA=mar.marca) A ")

            sSQL.Append("GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5)) d) t2 ")

            ' Groups the Base rows by brand and radius, mirroring the selection INSERT.
            sSQL.Append("GROUP  BY t1.marca,t1.radio,t2.mercado ")
            sSQL.Append("ORDER  BY t1.marca,t1.radio ")
            ' Drops the two temp tables created at the start of the batch.
            sSQL.Append("drop table #datosCob ")
            sSQL.Append("drop table #Marcas ")
            ' Sends the whole text as one batch for the current product database. Nothing is read
            ' back here; the result is the rows left in Cobertura for this user.
            PELRAVEL_Base.WebDs.MyReader(sSQL.ToString, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        Catch ex As Exception
            ' Any failure, whether building the text or running the batch, is shown in a message
            ' box and swallowed. The caller gets no signal that the data was not refreshed.
            MessageBox.Show("Error cargando grid: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub
End Class
