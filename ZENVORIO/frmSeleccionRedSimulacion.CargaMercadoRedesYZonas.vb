Imports System.Text
Imports ZENVORIO.PELRAVEL_Base.WebDs
Imports DevExpress.XtraSplashScreen

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a T-SQL string literal, e.g. O'Neil
    ''' becomes O''Neil. It is applied only where the value is wrapped in quotes. Numeric pieces
    ''' such as id_red, and the date and list variables, are appended as they are, so they must
    ''' already be valid SQL.
    ''' </summary>
    Private Shared Function TextoSql(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Sends one batch of three statements. The first sums mmes per marca into #b_seleccion,
    ''' filtered by sales dates, segmentation, markets, the chosen channel and the optional postcode
    ''' list. The second works out each marca's percentage of the total into #MS_seleccion. The
    ''' third returns only the user's brand row. Because everything travels in one MyReader call,
    ''' the temp tables made by the first statements are still visible to the later ones. The row's
    ''' total, brand sales and share then fill the labels and editors.
    ''' </summary>
    Private Sub cargaValoresMercadoCuotas()



        Dim sql As New System.Text.StringBuilder
        Dim ds As New DataSet

        sql.Append(" " & vbTab)

        sql.Append(" SELECT marca, SUM(mmes) AS mmes into #b_seleccion")
        sql.Append(" FROM [" & UserInfo.DataBase & "].dbo.SEG_ID_SEGMENTACIONES seg,")
        sql.Append(" [" & UserInfo.DataBase & "].dbo.datos d, [" & UserInfo.DataBase & "].dbo.matrix_s m, ")
        ' The derived table CAN holds the distinct channel/subchannel pairs for the current
        ' product. Matrix rows count only if their SUBCANAL matches a DESGSUBCANAL listed there.
        ' Option 3 further narrows this through can.subcanal.
        sql.Append(" (SELECT distinct CANAL AS CANALES, ")
        sql.Append("                       SUBCANAL, ")
        sql.Append("                       DESGSUBCANAL ")
        sql.Append("                FROM   administracionOnline.dbo.CANAL_SUBCANAL ")
        sql.Append("                WHERE  product = '" + TextoSql(UserInfo.DataBase) + "') CAN ")
        ' strDesdeVentas and strHastaVentas are concatenated without quotes. They must already be
        ' complete SQL date expressions or literals.
        sql.Append("WHERE  m.FECHA >= " + strDesdeVentas + " ")
        sql.Append("AND m.FECHA <= " + strHastaVentas + " ")
        ' mercados_empresa goes straight into IN ( ... ). It must be a non-empty, comma-separated
        ' SQL list, or the batch will not parse.
        sql.Append("AND seg.ID_SEG=" & segmentacion_empresa & " ")
        sql.Append("AND seg.mercado IN ( " & mercados_empresa & " ) ")
        sql.Append("AND seg.PRICARID=m.PRICARID ")
        sql.Append("AND m.PRICARID = d.PRICARID ")
        sql.Append("AND m.CANALES=CAN.CANALES ")
        sql.Append("AND m.SUBCANAL=CAN.DESGSUBCANAL ")
        ' The index of cmbCanalCalculo picks the channel filter. 0, 1, 2, 4 and 5 restrict by
        ' CANALES. 3 is like 2 but also keeps only the subchannels in mercadoDepuradoMarca. Any
        ' other index, such as -1 with nothing chosen, adds no channel filter, so all channels
        ' count.
        If Me.cmbCanalCalculo.SelectedIndex = 3 Then
            'Empresas y parti depurados
            sql.Append("               AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
            sql.Append("               AND can.subcanal IN ( " + mercadoDepuradoMarca + ") ")
        ElseIf Me.cmbCanalCalculo.SelectedIndex = 0 Then
            'Particulares
            sql.Append("AND m.CANALES='Particulares' ")
        ElseIf Me.cmbCanalCalculo.SelectedIndex = 1 Then
            'Empresas
            sql.Append("AND m.CANALES='Empresas' ")
        ElseIf Me.cmbCanalCalculo.SelectedIndex = 2 Then
            'Empresas y particulares
            sql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares') ")
        ElseIf Me.cmbCanalCalculo.SelectedIndex = 4 Then
            'Rac
            sql.Append("AND m.CANALES='Rac' ")
        ElseIf Me.cmbCanalCalculo.SelectedIndex = 5 Then
            'Empresas y particulares y Rac
            sql.Append("AND (m.CANALES='Empresas' or m.CANALES='Particulares' or m.canales='Rac') ")
        End If
        ' An empty sqlCpost means no postcode restriction. Otherwise it must be a ready SQL list
        ' for IN.
        If sqlCpost <> "" Then
            sql.Append(" and m.CPOST in (" + sqlCpost + ")")
        End If
        ' Brands whose total is zero or negative are dropped. They never reach the denominator
        ' used for the share.
        sql.Append(" group by marca having sum(mmes)>0 ")
        sql.Append(" ")
        ' The one-row subquery b is cross-joined, so every brand row carries the grand total. The
        ' share is mmes/totalMmes*100: 250 out of 1000 gives 25.0. The *1.0 forces decimal
        ' arithmetic, so 250/1000 does not truncate to 0.
        sql.Append(" select Upper(a.marca) as marca,a.mmes,totalMmes,(mmes*1.0/totalMmes*1.0)*100.0 as MS")
        sql.Append(" into #MS_seleccion")
        sql.Append(" from #b_seleccion a,(select sum(mmes) as totalMmes from #b_seleccion) b")

        sql.Append(" ")
        ' marca was upper-cased in #MS_seleccion, so the brand name is upper-cased too before
        ' comparing. Both sides then match whatever case the name is stored in.
        sql.Append(" select * from #MS_Seleccion where marca='" & TextoSql(UCase(UserInfo.nombreMarca)) & "'")


        ds = MyReader(sql.ToString(), True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        Dim volMercado As String = ""

        ' When the brand has no row (no sales, or removed by the HAVING), even the market total is
        ' shown as 0. The total is only ever read from the brand's own row.
        If ds.Tables("Table").Rows.Count = 0 OrElse ds.Tables("Table").Rows(0)("totalMmes") Is DBNull.Value Then
            volMercado = 0
        Else
            ' Rounded to whole units with grouping, e.g. 12345.6 becomes 12,346. CDbl then parses
            ' that text back, using the same culture, to feed the numeric editor.
            volMercado = FormatNumber(ds.Tables("Table").Rows(0)("totalMmes"), 0)
        End If

        Me.labelVolumenMercadoActual.Text = volMercado
        Me.txtVolumenMercado.EditValue = CDbl(volMercado)

        Dim ventMercado As String = ""

        If ds.Tables("Table").Rows.Count = 0 OrElse ds.Tables("Table").Rows(0)("mmes") Is DBNull.Value Then
            ventMercado = 0
        Else
            ventMercado = FormatNumber(ds.Tables("Table").Rows(0)("mmes"), 0)
        End If


        Me.labelVentasMercadoActual.Text = ventMercado
        Me.txtVentasMercado.EditValue = CDbl(ventMercado)

        ' The share is shown with two decimals, e.g. 25 becomes 25.00. The literal 0 becomes the
        ' text "0" when no share exists.
        If ds.Tables("Table").Rows.Count = 0 OrElse ds.Tables("Table").Rows(0)("MS") Is DBNull.Value Then
            Me.txtMarketShare.Text = 0
        Else
            Me.txtMarketShare.Text = FormatNumber(ds.Tables("Table").Rows(0)("MS"), 2)
        End If

        Me.labelMarketShareActual.Text = Me.txtMarketShare.Text

    End Sub
    ''' <summary>
    ''' Computes the same three figures by another route. It first builds #tempT_seleccion, the
    ''' territory of network id_red: only region 0, only provinces assigned to this user and
    ''' database, optionally limited to postcodes. It then weights market sales by each territory
    ''' row's split. Next it replaces the brand's market figure with its own sales from the
    ''' bbddVentas database and keeps only the brand and this user's competitor list. Finally it
    ''' computes the shares over that set.
    ''' </summary>
    Private Sub cargaValoresMercadoVentas()

        Dim sql As New System.Text.StringBuilder
        Dim ds As New DataSet

        'Tabla con territorio de la red
        sql.Append(" SELECT" & vbTab & "DISTINCT region.nombre AS rnombre,zona.nombre AS znombre,concesion.nombre AS cnombre,")
        sql.Append(" " & vbTab & "concesion.idconcesion,concesion.codconcesion,puntos.NOMBRE AS pnombre,puntos.idpv,puntos.codpv,")
        ' SPLIT is turned from a percentage into a fraction, e.g. 40 becomes 0.40, and used as a
        ' weight further on.
        sql.Append(" " & vbTab & "provincia.idprov,provincia.provincia AS nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) AS split")
        sql.Append(" INTO #tempT_seleccion FROM")
        sql.Append(" " & vbTab & "((((([" + UserInfo.DataBase + "].dbo.idr_idp_redes_7 idr_idp ")
        sql.Append(" " & vbTab & vbTab & "INNER JOIN [" + UserInfo.DataBase + "].dbo.region_redes_7 region ")
        sql.Append(" " & vbTab & vbTab & "ON idr_idp.IDREGION = region.IDREGION AND")
        sql.Append(" " & vbTab & vbTab & "idr_idp.EMPRESA = region.EMPRESA AND")
        sql.Append(" " & vbTab & vbTab & "idr_idp.ID_RED=" & id_red & " AND")
        sql.Append(" " & vbTab & vbTab & "idr_idp.ID_RED = region.ID_RED) ")
        sql.Append(" " & vbTab & vbTab & "INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS provincia ")
        sql.Append(" " & vbTab & vbTab & "ON idr_idp.IDPROV = provincia.IDPROV AND")
        sql.Append(" " & vbTab & vbTab & "provincia.IdUser='" + TextoSql(UserInfo.IdUser) + "' AND")
        sql.Append(" " & vbTab & vbTab & "provincia.Bbdd='" + TextoSql(UserInfo.DataBase) + "' AND")
        sql.Append(" " & vbTab & vbTab & "provincia.Product='" + TextoSql(UserInfo.DataBase) + "' AND")
        sql.Append(" " & vbTab & vbTab & "idr_idp.ID_RED=" & id_red & ") ")
        sql.Append(" " & vbTab & vbTab & "INNER JOIN [" + UserInfo.DataBase + "].dbo.red_redes_7 red ")
        sql.Append(" " & vbTab & vbTab & "ON provincia.IDPROV = red.IDPROV AND")
        sql.Append(" " & vbTab & vbTab & "red.ID_RED=" & id_red & ") ")
        sql.Append(" " & vbTab & vbTab & "INNER JOIN [" + UserInfo.DataBase + "].dbo.zona_redes_7 zona ")
        sql.Append(" " & vbTab & vbTab & "ON red.IDZONA = zona.IDZONA AND")
        sql.Append(" " & vbTab & vbTab & "red.EMPRESA = zona.EMPRESA AND")
        sql.Append(" " & vbTab & vbTab & "red.ID_RED = zona.ID_RED AND ")
        sql.Append("        red.IDARMA = zona.IDARMA AND ")
        sql.Append(" " & vbTab & vbTab & "red.ID_RED=" & id_red & ") ")
        sql.Append(" " & vbTab & vbTab & "INNER JOIN [" + UserInfo.DataBase + "].dbo.concesion_redes_7 concesion ")
        sql.Append(" " & vbTab & vbTab & "ON red.IDCONCESION = concesion.IDCONCESION AND")
        sql.Append(" " & vbTab & vbTab & "zona.IDZONA = concesion.IDZONA AND")
        sql.Append(" " & vbTab & vbTab & "zona.EMPRESA = concesion.EMPRESA AND")
        sql.Append(" " & vbTab & vbTab & "zona.ID_RED=" & id_red & " AND")
        sql.Append("        zona.IDARMA = concesion.IDARMA AND")
        sql.Append(" " & vbTab & vbTab & "zona.ID_RED=concesion.ID_RED ) ")
        sql.Append(" " & vbTab & vbTab & "INNER JOIN [" + UserInfo.DataBase + "].dbo.puntosventa_redes_7 puntos ")
        sql.Append(" " & vbTab & vbTab & "ON red.IDCONCESION = puntos.IDCONCESION AND")
        sql.Append(" " & vbTab & vbTab & "red.IDZONA = puntos.IDZONA AND")
        sql.Append(" " & vbTab & vbTab & "red.EMPRESA = puntos.EMPRESA AND")
        sql.Append(" " & vbTab & vbTab & "red.ID_RED = " & id_red & " AND")
        sql.Append(" " & vbTab & vbTab & "red.ID_RED = puntos.ID_RED AND")
        sql.Append(" " & vbTab & vbTab & "red.IDPV = puntos.IDPV AND")
        sql.Append("         red.IDARMA = puntos.IDARMA ")
        ' Only region 0 rows form the territory, on top of the network and user filters in the
        ' joins.
        sql.Append(" WHERE region.IDREGION=0")
        If sqlCpost <> "" Then
            sql.Append(" and red.CPOST in (" + sqlCpost + ")")
        End If

        sql.Append(" " & vbTab)
        ' Each matrix row joins every territory row with the same province, municipality and
        ' postcode. The split weights divide it among them. For example, mmes 100 at a postcode
        ' with two points of split 0.6 and 0.4 contributes 60 + 40 = 100.
        sql.Append(" SELECT marca,CONVERT(FLOAT,SUM(mmes*split)) AS mmes into #b_seleccion")
        sql.Append(" FROM [" + UserInfo.DataBase + "].dbo.SEG_ID_SEGMENTACIONES SEG_ID_SEGMENTACIONES,")
        ' Subquery M first adds up matrix_s per PRICARID and location inside the date range,
        ' excluding channel 'Rac' and the four listed subchannels.
        sql.Append(" [" + UserInfo.DataBase + "].dbo.datos datos,(SELECT" & vbTab & "SUM(mmes) AS mmes,PRICARID,idprov,nmuni,cpost FROM [" + UserInfo.DataBase + "].dbo.matrix_s WHERE")
        sql.Append(" fecha between " + strDesdeVentas + " AND " + strHastaVentas + " AND canales<>'Rac' ")
        sql.Append(" and subcanal not in ('Exportación', 'Flotas de Marca', 'Renting', 'Empleados') GROUP BY PRICARID,idprov,nmuni,cpost) M,#tempT_Seleccion T ")
        sql.Append(" WHERE datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID AND SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " AND")
        sql.Append(" datos.PRICARID=m.PRICARID AND SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID AND")
        sql.Append(" t.idprov=m.idprov AND t.nmuni=m.nmuni AND t.cpost=m.cpost AND mercado IN ( " + mercados_empresa + ") ")
        sql.Append(" GROUP BY marca HAVING SUM(mmes)<>0")


        'añadir marca desea analizar
        sql.Append(" ")
        ' The brand's market-derived row is removed so the insert below can replace it with the
        ' brand's own sales total.
        sql.Append(" delete from #b_seleccion where marca='" & TextoSql(UserInfo.nombreMarca) & "'")
        sql.Append(" ")

        sql.Append(" insert into #b_seleccion")
        ' An aggregate without GROUP BY always yields one row. The brand therefore always gets a
        ' row, with NULL mmes if no sales match the dates and the optional CP_VENTA list.
        sql.Append(" select '" & TextoSql(UCase(UserInfo.nombreMarca)) & "' as marca,sum(mmes) as mmes from [" + UserInfo.bbddVentas + "].dbo.Asignacion_Ventas v, ")
        sql.Append(" administracionOnline.dbo.geotipos g where g.geocod=v.geot and FECHA_VENTA between " + strDesdeVentas + " AND " + strHastaVentas)
        If sqlCpost <> "" Then
            sql.Append(" and CP_VENTA in (" + sqlCpost + ")")
        End If

        sql.Append(" ")
        ' Only the brand and the marcas listed as this user's competitors are kept. The total then
        ' covers just that set: brand 300 with competitors 500 and 200 gives a total of 1000 and a
        ' share of 30.
        sql.Append(" delete from #b_seleccion where marca<>'" & TextoSql(UCase(UserInfo.nombreMarca)) & "' and marca not in (SELECT marca FROM administracionOnline.[dbo].[usrMarcasCompetenciaOnline] where IdUser='" & TextoSql(UserInfo.IdUser) & "')")
        sql.Append(" ")
        sql.Append(" select Upper(a.marca) as marca,a.mmes,totalMmes,(mmes*1.0/totalMmes*1.0)*100.0 as MS")



        sql.Append(" into #MS_seleccion")
        sql.Append(" from #b_seleccion a,(select sum(mmes) as totalMmes from #b_seleccion) b")
        sql.Append(" ")
        sql.Append(" select * from #MS_Seleccion where marca='" & TextoSql(UCase(UserInfo.nombreMarca)) & "'")


        ' Rows(0) is read without a count check. The upper-cased brand row inserted above survives
        ' the delete and matches the final select, so the batch returns at least one row.
        ds = MyReader(sql.ToString, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        Dim volMercado As String = ""

        ' If the brand had no sales, its mmes and MS are NULL and show as 0. The total still
        ' reflects the competitors, since SUM ignores NULLs.
        If ds.Tables("Table").Rows(0)("totalMmes") Is DBNull.Value Then
            volMercado = 0
        Else
            volMercado = FormatNumber(ds.Tables("Table").Rows(0)("totalMmes"), 0)
        End If

        Me.labelVolumenMercadoActual.Text = volMercado
        Me.txtVolumenMercado.EditValue = CDbl(volMercado)

        Dim ventMercado As String = ""

        If ds.Tables("Table").Rows(0)("mmes") Is DBNull.Value Then
            ventMercado = 0
        Else
            ventMercado = FormatNumber(ds.Tables("Table").Rows(0)("mmes"), 0)
        End If


        Me.labelVentasMercadoActual.Text = ventMercado
        Me.txtVentasMercado.EditValue = CDbl(ventMercado)

        If ds.Tables("Table").Rows(0)("MS") Is DBNull.Value Then
            Me.txtMarketShare.Text = 0
        Else
            Me.txtMarketShare.Text = FormatNumber(ds.Tables("Table").Rows(0)("MS"), 2)
        End If

        Me.labelMarketShareActual.Text = Me.txtMarketShare.Text


    End Sub

    ''' <summary>
    ''' Loads the networks whose EMPRESA equals UserInfo.nombreRed, ordered by name. Names go into
    ''' cmbRedes and cmbRedesSim, and IDs into cmbRedesNum and cmbRedesNumSim. The row matching
    ''' UserInfo.idRed becomes the current network and sets id_red, while the simulation pair starts
    ''' on the first network.
    ''' </summary>
    Private Sub cargarRedesUsuario()
        Dim dstRed As New DataSet

        Dim sql As String

        Try

            sql = "SELECT ID_RED,nombre FROM redes_7 "
            sql += "WHERE EMPRESA = '" & TextoSql(UserInfo.nombreRed) & "' order by nombre "

            dstRed = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

            Me.cmbRedes.Properties.Items.Clear()
            Me.cmbRedesNum.Properties.Items.Clear()
            Me.cmbRedesNum.Properties.Items.Clear()
            Me.cmbRedesNumSim.Properties.Items.Clear()

            If dstRed.Tables("Table").Rows.Count > 0 Then

                ' Names and IDs are added in lockstep. Index i in a name combo therefore maps to
                ' the ID at index i in its Num partner, and cmbRedes_SelectedIndexChanged relies
                ' on that.
                For i = 0 To dstRed.Tables("Table").Rows.Count - 1

                    Me.cmbRedes.Properties.Items.Add(dstRed.Tables("Table").Rows(i)(1))
                    Me.cmbRedesSim.Properties.Items.Add(dstRed.Tables("Table").Rows(i)(1))

                    Me.cmbRedesNum.Properties.Items.Add(dstRed.Tables("Table").Rows(i)(0))
                    Me.cmbRedesNumSim.Properties.Items.Add(dstRed.Tables("Table").Rows(i)(0))

                    ' Setting cmbRedes.SelectedIndex runs cmbRedes_SelectedIndexChanged. That
                    ' handler also sets id_red and reloads the territory for this network.
                    If dstRed.Tables("Table").Rows(i)(0) = UserInfo.idRed Then
                        Me.cmbRedes.SelectedIndex = i
                        Me.cmbRedesNum.SelectedIndex = i
                        id_red = UserInfo.idRed
                    End If

                Next

            End If

            ' The simulation combos always start on the first network in name order, not on the
            ' user's default.
            cmbRedesSim.SelectedIndex = 0
            cmbRedesNumSim.SelectedIndex = 0


        Catch ex As Exception
            ' Any failure while querying or filling the combos is only reported. The combos keep
            ' whatever had been loaded up to that point.
            MessageBox.Show("Error cargando redes de usuario: " + vbNewLine + ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try


    End Sub
    ''' <summary>
    ''' Syncs the ID combo to the chosen name and stores it in id_red. It then reloads the territory
    ''' lists and postcodes and, when rgOperacion is on index 1, the market figures. The wait form
    ''' is shown and closed only when cargando is False, so loads made during initial setup show no
    ''' splash.
    ''' </summary>
    Private Sub cmbRedes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRedes.SelectedIndexChanged

        'seleccionamos el id_coordi
        cmbRedesNum.SelectedIndex = cmbRedes.SelectedIndex
        ' The ID is taken from the same index in cmbRedesNum, so both combos must hold their items
        ' in the same order.
        id_red = cmbRedesNum.SelectedItem

        ' Repaints the form with the new selection before the slower reloads start.
        Me.Refresh()

        If Not cargando Then

            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)

            If Me.rgOperacion.SelectedIndex = 1 Then
                SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
            End If

        End If

        cargarTerritorioRed()
        CalculaCPs()
        CalculaCPsRegionesDefectoMarca()
        If Me.rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If

        If Not cargando Then
            SplashScreenManager.CloseForm()

        End If

    End Sub


    ''' <summary>
    ''' Regions are loaded first. CargarRegiones itself rebuilds the zone list from the selected
    ''' regions, and CargarZonas then replaces it with every zone of the network, all unselected.
    ''' </summary>
    Private Sub cargarTerritorioRed()

        Cursor.Current = Cursors.WaitCursor

        CargarRegiones()


        CargarZonas()

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Makes two queries. The first gets the longest IDZONA of the network, which sets how many
    ''' zeros to pad with. The second lists every zone as "padded ID | name". With a maximum length
    ''' of 3, ID 7 becomes RIGHT('000'+'7',3) = '007'.
    ''' </summary>
    Private Sub CargarZonas()

        Me.Dev_LstZonas.Items.Clear()

        'Longitud de la columna id
        Dim sql As String = "SELECT max(len(IDZONA)) FROM zona_redes_7 ZONA WHERE ZONA.ID_RED='" & id_red & "'"

        Dim [long] As Integer = 0

        Dim ds As New DataSet
        ds = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        ' MAX returns one NULL row when the network has no zones. The width then stays 0, and the
        ' second query returns no rows anyway.
        If Not ds.Tables("Table").Rows(0).IsNull(0) Then

            [long] = ds.Tables("Table").Rows(0)(0)

        End If

        Dim ceros As String = ""

        For i = 0 To [long] - 1
            ceros += "0"
        Next

        sql = "SELECT RIGHT('" & ceros & "'+cast(IDZONA AS varchar)," & [long] & "),NOMBRE"
        sql += " FROM zona_redes_7 ZONA "
        sql += " WHERE zona.ID_RED=" & id_red & " ORDER BY IDZONA"

        ds.Tables.Clear()
        ds = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then

            For i = 0 To ds.Tables("Table").Rows.Count - 1

                Dev_LstZonas.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

            Next

        End If

        ' Leaves every zone unselected after filling.
        For i = 0 To Dev_LstZonas.ItemCount - 1

            Dev_LstZonas.SetSelected(i, False)

        Next

    End Sub
    ''' <summary>
    ''' Clears zones and concessions. When Var_Region holds region IDs, it lists the distinct zones
    ''' reached from those regions through idr_idp and red. An empty Var_Region leaves both lists
    ''' empty. The pad width comes from red_redes_7 here rather than zona_redes_7.
    ''' </summary>
    Private Sub RellenarZonas()


        Me.Dev_LstZonas.Items.Clear()
        Me.Dev_LstConcesiones.Items.Clear()

        If VarTerritorio.Var_Region <> "" Then


            Dim [long] As Integer = 0

            Dim sql As String = "SELECT max(len(IDZONA)) FROM red_redes_7 RED WHERE ID_RED=" & id_red


            Dim ds As New DataSet

            ds = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

            If Not ds.Tables("Table").Rows(0).IsNull(0) Then

                [long] = ds.Tables("Table").Rows(0)(0)

            End If

            Dim zeros As String = ""

            For i = 0 To [long] - 1
                zeros += "0"
            Next

            sql = "SELECT distinct RIGHT('" & zeros & "'+cast(ZONA.IDZONA AS varchar)," & [long] & ") AS IDZONA, zona.NOMBRE "
            sql += "FROM idr_idp_redes_7 idr_idp "
            sql += " INNER JOIN (red_redes_7 red INNER JOIN zona_redes_7 zona ON red.IDZONA = zona.IDZONA "
            sql += " and red.ID_RED=" & id_red & " and red.ID_RED=zona.ID_RED) ON  idr_idp.IDPROV = red.IDPROV"
            ' Var_Region goes straight into IN( ... ). It must be a comma-separated list of region
            ' IDs.
            sql += " WHERE idr_idp.IDREGION in(" & VarTerritorio.Var_Region & ") "
            sql += " AND red.ID_RED=" & id_red & " AND idr_idp.EMPRESA = red.EMPRESA "
            sql += " AND idr_idp.ID_RED = red.ID_RED ORDER BY IDZONA"


            ds.Tables.Clear()
            ds = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then

                For i = 0 To ds.Tables("Table").Rows.Count - 1

                    Dev_LstZonas.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

                Next

            End If

            For i = 0 To Dev_LstZonas.ItemCount - 1

                Dev_LstZonas.SetSelected(i, False)

            Next

        End If

    End Sub
    ''' <summary>
    ''' Lists every region of network id_red as "padded ID | name". Entries that appear in
    ''' regionesDefectoMarca are preselected. It then clears the dependent lists and rebuilds zones
    ''' and provinces from that selection.
    ''' </summary>
    Private Sub CargarRegiones()

        Me.Dev_LstRegiones.Items.Clear()

        'Longitud de la columna id

        Dim [long] As Integer = 2

        Dim sql As String = "SELECT max(len(IDREGION)) FROM region_redes_7 REGION WHERE REGION.ID_RED=" & id_red & " "

        Dim ds As New DataSet

        ds = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        If Not ds.Tables("Table").Rows(0).IsNull(0) Then

            ' The width is at least 2, so with one-digit IDs region 5 shows as '05'. If the
            ' network has no regions, the width stays at the default 2.
            [long] = ds.Tables("Table").Rows(0)(0)
            'Para poner '01' como mínimo
            If [long] = 1 Then
                [long] = 2
            End If


        End If
        Dim ceros As String = ""

        For i = 0 To [long] - 1
            ceros += "0"
        Next

        sql = "SELECT RIGHT('" & ceros & "'+cast(IDREGION AS varchar)," & [long] & "),NOMBRE"
        sql += " FROM region_redes_7 REGION "
        sql += " WHERE REGION.ID_RED=" & id_red & " "
        sql += " ORDER BY IDREGION"

        ds.Tables.Clear()
        ds = MyReader(sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then

            For i = 0 To ds.Tables("Table").Rows.Count - 1

                ' The text is built exactly like the list item. Default matching through
                ' regionesDefectoMarca therefore depends on the same padding and the " | "
                ' separator.
                Dim txt As String = ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString

                Me.Dev_LstRegiones.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

                If Me.regionesDefectoMarca.IndexOf(txt) >= 0 Then
                    'Seleccionar regiones por defecto marca
                    Me.Dev_LstRegiones.SetSelected(i, True)

                Else

                    Me.Dev_LstRegiones.SetSelected(i, False)

                End If


            Next

        End If
        'Deseleccionamos
        DeseleccionarCombo(Me.Dev_LstZonas)
        ' Every dependent list loses its selection before ComprobarSelectores runs and before
        ' zones and provinces are rebuilt from the new region selection.
        DeseleccionarCombo(Me.Dev_LstConcesiones)
        DeseleccionarCombo(Me.Dev_LstPtosVenta)
        DeseleccionarCombo(Me.Dev_LstProvincia)
        DeseleccionarCombo(Me.Dev_LstMunicipio)
        DeseleccionarCombo(Me.Dev_LstCP)

        ComprobarSelectores()
        'Actualizar zonas
        RellenarZonas()
        'Actualizar provincias
        RellenarProvincias()
    End Sub
    ''' <summary>
    ''' Clears the selection only; the list's items stay in place.
    ''' </summary>
    Private Sub DeseleccionarCombo(Combo As DevExpress.XtraEditors.ListBoxControl)

        Combo.UnSelectAll()
    End Sub

End Class
