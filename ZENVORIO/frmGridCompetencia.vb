' Lets the user pick provinces and municipalities, then shows the user's own network and
' competitor brands on three tabs: a detail grid, a per-brand count summary and an embedded map.
' ComprobarSelectores turns the current list selections into quoted, comma-separated lists in
' VarCompetencias. Every loader calls it first, so the SQL filters and the map form always see the
' latest selection. Selecting provinces reloads the municipality list from their ids. Each grid
' query is one batch of SQL text built with temporary tables, sent through WebDs.MyReader, and its
' "Table" result is bound to a grid. The cargando flag stops list events from starting loads while
' code is changing selections or a load is running.
Imports PELRAVEL_Base

Public Class frmGridCompetencia
    ''' <summary>
    ''' True while a selection is being changed by code or while municipalities are loading. Both
    ''' MouseUp handlers skip their work while it is set.
    ''' </summary>
    Private cargando As Boolean
    ''' <summary>
    ''' Tears down the frmMapaCoberturas default instance, if one was created, before this form goes
    ''' away.
    ''' </summary>
    Private Sub frmGridCompetencia_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frmMapaCoberturas.Created Then
            frmMapaCoberturas.Dispose()
            frmMapaCoberturas.Close()
        End If
        Me.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets the filter lists and fills the province list. Tab 0 is then selected, which triggers
    ''' neither the summary nor the map load. The detail grid stays empty until btnCalcular is
    ''' pressed.
    ''' </summary>
    Private Sub frmGridCompetencia_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        InicializarListas()
        CargarProvincias()
        XtraTabControl1.SelectedTabPage = XtraTabControl1.TabPages(0)
        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Empties the three filter lists. ComprobarSelectores calls this before rebuilding them, so
    ''' earlier selections never pile up in the lists.
    ''' </summary>
    Private Sub InicializarListas()
        With VarCompetencias
            .var_ids_Provincias = ""
            .var_Provincias = ""
            .var_Municipios = ""
        End With
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a T-SQL string literal, e.g. O'Neil
    ''' becomes O''Neil inside '...'.
    ''' </summary>
    Private Function SqlTexto(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds one SQL batch for the detail tab. It gathers the own network's points into #a and
    ''' marks each as Principal or Secundaria. It then combines them with competitor rows in
    ''' #tempDatos, applies the area filter and binds the result to GridControl1.
    ''' </summary>
    Private Sub CargarListado()
        Try
            ComprobarSelectores()
            Dim query As String = ""
            Dim ds As New DataSet

            query = "SELECT pv.IDCONCESION,cr.CODCONCESION, "
            query &= "pv.NOMBRE AS NOMBRE_INS, 'Secundaria' as TIPO, pv.IDPV,pv.CODPV, "
            query &= "cr.NOMBRE AS NOMBRE_INS_PPAL,pv.PROVINCIA, "
            query &= "pv.MUNICIPIO,pv.CP,pv.DIRECCION, "
            query &= "cr.provincia as provincia_cr, "
            query &= "cr.municipio as municipio_cr, "
            query &= "cr.cp as cp_cr, "
            query &= "cr.direccion as direccion_cr "
            ' SELECT ... INTO creates the temp table #a. The later statements in the same batch
            ' read and update it.
            query &= "INTO   #a "
            ' Points and concessions are joined by the WHERE conditions on network, zone and
            ' concession. Zone 99 is left out.
            query &= "from puntosventa_redes_7 pv,concesion_redes_7 cr "
            query &= "where pv.ID_RED = " & UserInfo.idRed & " and cr.EMPRESA='" & SqlTexto(UserInfo.Empresa) & "' "
            query &= "and cr.ID_RED = pv.ID_RED "
            query &= "AND cr.IDZONA <> 99 "
            query &= "AND CR.IDZONA = pv.IDZONA "
            query &= "AND CR.IDCONCESION = pv.IDCONCESION "
            ' First pass: a point whose address equals its concession's address becomes Principal.
            ' The non-empty check keeps two blank addresses from matching.
            query &= "update #a "
            query &= "set tipo = 'Principal' "
            query &= "where direccion_cr = direccion "
            query &= "and direccion_cr <> '' "
            ' @NumConcesiones counts the distinct concessions of this network and company outside
            ' zone 99. While the number of Principal rows is below it, the fallback passes run.
            query &= "declare @NumConcesiones as int "
            query &= "declare @NumPrincipales as int "
            query &= "select @NumConcesiones = COUNT(*) from ( "

            query &= "select distinct ID_RED,EMPRESA,IDZONA,IDCONCESION "
            query &= "from concesion_redes_7 "
            query &= "where ID_RED = " & UserInfo.idRed & " "
            query &= "and EMPRESA = '" & SqlTexto(UserInfo.Empresa) & "' "
            query &= "and IDZONA <> 99 "

            query &= ") a "

            query &= "select @NumPrincipales = COUNT(*) "
            query &= "from #a where tipo = 'Principal' "
            ' Fallback passes only touch concessions that still have no Principal row. First a
            ' Secundaria point with the same postal code as its concession is promoted. If rows
            ' are still short, a point in the same municipality is promoted. Example: a concession
            ' whose points all have different addresses, one sharing its CP, gets that point as
            ' Principal.
            query &= "If (@NumPrincipales < @NumConcesiones) "
            query &= "begin "
            query &= "update #a "
            query &= "set tipo = 'Principal' "
            query &= "where codconcesion not in (select distinct codconcesion "
            query &= "from #a "
            query &= "where tipo = 'Principal') "
            query &= "and tipo = 'Secundaria' "
            query &= "and cp_cr = cp "
            query &= "select @NumPrincipales = COUNT(*) "
            query &= "from #a where tipo = 'Principal' "
            query &= "If (@NumPrincipales < @NumConcesiones) "
            query &= "begin "
            query &= "update #a "
            query &= "set tipo = 'Principal' "
            query &= "where codconcesion not in (select distinct codconcesion "
            query &= "from #a "
            query &= "where tipo = 'Principal') "
            query &= "and tipo = 'Secundaria' "
            query &= "and municipio_cr = municipio "
            query &= "end "
            query &= "end "
            ' Competitor rows come from REDES, limited to the brands enabled in
            ' USRMARCASCOMPETENCIAONLINE for this user, product and database. The collation is
            ' forced on both join columns so values from the two databases can be compared. Own
            ' rows are added with the company as MARCA. CP is converted to varchar(5) so both
            ' sides of the UNION have matching column types.
            query &= "SELECT c.[MARCA], [NOMBRE_INS], [TIPO], [NOMBRE_INS_PPAL], [PROVINCIA], [MUNICIPIO], [CP], [DIRECCION] into #tempDatos FROM ADMINISTRACIONONLINE.DBO.USRMARCASCOMPETENCIAONLINE M JOIN GEO_REDES.DBO.REDES C ON M.PRODUCT collate Modern_Spanish_CI_AS = C.PRODUCT AND M.MARCA collate Modern_Spanish_CI_AS=C.MARCA WHERE m.iduser='" & SqlTexto(UserInfo.IdUser) & "' and m.passuser='" & SqlTexto(UserInfo.PassUser) & "' and m.product='" & SqlTexto(UserInfo.Product) & "' and m.bbdd='" & SqlTexto(UserInfo.DataBase) & "' UNION select '" & SqlTexto(UserInfo.Empresa) & "',[NOMBRE_INS],[TIPO],[NOMBRE_INS_PPAL],[PROVINCIA],[MUNICIPIO],convert(varchar(5),CP) as CP,[DIRECCION]  from #a ORDER BY 1,2,TIPO "

            ' The area filter below is appended to this final select, so it applies to competitor
            ' and own rows alike.
            query &= "Select * from #tempDatos "

            ' The lists hold quoted names, e.g. var_Provincias = 'MADRID','TOLEDO' gives where
            ' [PROVINCIA] in ('MADRID','TOLEDO'). The municipality condition starts with "and"
            ' when a province condition already opened the WHERE, and with "where" otherwise.
            If VarCompetencias.var_Provincias <> "" OrElse VarCompetencias.var_Municipios <> "" Then
                Dim filtro As String = ""
                If VarCompetencias.var_Provincias <> "" Then
                    filtro = "where [PROVINCIA] in (" & VarCompetencias.var_Provincias & ") "
                End If
                If VarCompetencias.var_Municipios <> "" Then
                    If filtro.Length > 0 Then
                        filtro &= "and [MUNICIPIO] in (" & VarCompetencias.var_Municipios & ")  "
                    Else
                        filtro &= "where [MUNICIPIO] in (" & VarCompetencias.var_Municipios & ")  "
                    End If
                End If
                If filtro.Length > 0 Then query &= filtro
            End If
            ' Sorts by brand, then installation name, then type.
            query &= " ORDER BY 1,2,TIPO "

            ds = WebDs.MyReader(query, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            ' Clearing the source first makes the grid drop the previous table before binding the
            ' new one.
            Me.GridControl1.DataSource = Nothing
            Me.GridControl1.DataSource = ds.Tables("Table")
            Application.DoEvents()

            Me.GridView1.OptionsBehavior.Editable = False
            ' These widths look columns up by name, so the result must keep the MARCA, TIPO,
            ' PROVINCIA and CP column names.
            Me.GridView1.Columns("MARCA").Width = 70
            Me.GridView1.Columns("TIPO").Width = 60
            Me.GridView1.Columns("PROVINCIA").Width = 80
            Me.GridView1.Columns("CP").Width = 50
        Catch ex As Exception
            ' Any failure in building, running or binding the query ends here with a message, and
            ' the cursor goes back to normal.
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error cargando grid: " & vbNewLine & ex.Message(), "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub


    ''' <summary>
    ''' Raises cargando around UnSelectAll so the selection handlers, which check the flag, start no
    ''' load meanwhile.
    ''' </summary>
    Private Sub DeseleccionarCombo(Combo As DevExpress.XtraEditors.ListBoxControl)
        cargando = True
        Combo.UnSelectAll()
        cargando = False
    End Sub
    ''' <summary>
    ''' Clearing the provinces also empties the municipality list, because its contents were loaded
    ''' for the selected provinces.
    ''' </summary>
    Private Sub grpProvincias_Click(sender As Object, e As System.EventArgs) Handles grpProvincias.Click
        DeseleccionarCombo(lstProvincias)
        lstMunicipios.Items.Clear()
    End Sub

    ''' <summary>
    ''' Keyboard selection reuses the mouse handler. It passes Nothing for the event args, which
    ''' that handler never reads.
    ''' </summary>
    Private Sub lstProvincias_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstProvincias.KeyUp
        lstProvincias_MouseUp(lstProvincias, Nothing)
    End Sub

    ''' <summary>
    ''' Does nothing when no item is selected (SelectedIndex -1). DoEvents and refresh let the list
    ''' paint the new selection before the query blocks the UI thread.
    ''' </summary>
    Private Sub lstProvincias_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstProvincias.MouseUp
        If sender.SelectedIndex <> -1 Then
            Application.DoEvents()
            sender.refresh()
            If cargando = False Then
                Try
                    Cursor.Current = Cursors.WaitCursor
                    ' With cargando raised, the lists are rebuilt and municipalities are reloaded
                    ' for the quoted province ids, e.g. '08','28'. Errors are dropped here;
                    ' CargarMunicipios shows its own message.
                    cargando = True
                    ComprobarSelectores()
                    CargarMunicipios(VarCompetencias.var_ids_Provincias)
                    cargando = False
                    Cursor.Current = Cursors.Default
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the provinces configured for this user. Characters 1–2 of VALOR become the id and the
    ''' text from character 6 onward becomes the name.
    ''' </summary>
    Private Sub CargarProvincias()
        Dim ds As DataSet
        Try
            ds = New DataSet

            ds = WebDs.MyReader("SELECT substring(VALOR, 1, 2) as IdProv, substring(VALOR, 6, len(VALOR)-5) as Provincia" & _
                        " FROM administracionOnline.dbo.usrOpcionesOnline" & _
                        " WHERE  IdUser='" & SqlTexto(UserInfo.IdUser) & "'" & _
                        " and  PassUser='" & SqlTexto(UserInfo.PassUser) & "'" & _
                        " and  Product='" & SqlTexto(UserInfo.Product) & "'" & _
                        " and  BbDd='" & SqlTexto(UserInfo.DataBase) & "'" & _
                        " and  Tipo='PROVINCIAS'", True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)


            ' When the user has no configured provinces, the list falls back to every distinct
            ' province in territorio_7, leaving out MAPPOINT rows. Ids come back as two-character
            ' strings and names are sorted.
            If ds.Tables("Table").Rows.Count <= 0 Then
                Dim consulta As String = "select distinct convert(nvarchar(2),IDPROV) as iDProv, PROVINCIA as Provincia " & _
                                          " from administracionOnline.dbo.territorio_7 " & _
                                          " where PROVINCIA <> 'MAPPOINT' " & _
                                          " and NMUNI <> 'MAPPOINT' " & _
                                          " order by Provincia "

                lstProvincias.Items.Clear()
                ds = WebDs.MyReader(consulta, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            End If

            ' Both queries return IdProv and Provincia. ComprobarSelectores reads those two fields
            ' from each selected DataRowView.
            With lstProvincias
                .DataSource = ds.Tables("Table")
                .DisplayMember = "Provincia"
                .ValueMember = "IdProv"
            End With

            ' Starts with nothing selected, so the queries stay unfiltered until the user picks
            ' provinces.
            For i As Integer = 0 To lstProvincias.ItemCount - 1
                lstProvincias.SetSelected(i, False)
            Next

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error cargando listado de provincias: " & vbNewLine & ex.Message, "Simmix", _
                    MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the filter lists from the current selections. Example: a selected row with IdProv
    ''' "8" and Provincia "BARCELONA" gives var_Provincias 'BARCELONA' and var_ids_Provincias '08',
    ''' because of PadLeft. Quotes inside values are doubled.
    ''' </summary>
    Private Sub ComprobarSelectores()
        InicializarListas()
        'PROVINCIAS
        If lstProvincias.SelectedItems.Count > 0 Then
            For i As Integer = 0 To lstProvincias.SelectedItems.Count - 1
                Dim RowEstado As DataRowView
                RowEstado = lstProvincias.SelectedItems(i)
                If VarCompetencias.var_Provincias.Length > 0 Then VarCompetencias.var_Provincias &= ","
                VarCompetencias.var_Provincias &= "'" & RowEstado("Provincia").ToString.Trim.Replace("'", "''") & "'"
                If VarCompetencias.var_ids_Provincias.Length > 0 Then VarCompetencias.var_ids_Provincias &= ","
                VarCompetencias.var_ids_Provincias &= "'" & RowEstado("IdProv").ToString.Trim.PadLeft(2, "0"c).Replace("'", "''") & "'"
            Next
        End If

        'MUNICIPIOS
        If lstMunicipios.SelectedItems.Count > 0 Then
            ' Municipality items are plain strings added by CargarMunicipios, so ToString yields
            ' the name itself.
            For i = 0 To lstMunicipios.SelectedItems.Count - 1
                If VarCompetencias.var_Municipios.Length > 0 Then VarCompetencias.var_Municipios &= ","
                VarCompetencias.var_Municipios &= "'" & lstMunicipios.SelectedItems(i).ToString.Trim.Replace("'", "''") & "'"
            Next
        End If
    End Sub

    Private Sub grpMunicipios_Click(sender As Object, e As System.EventArgs) Handles grpMunicipios.Click
        DeseleccionarCombo(lstMunicipios)
    End Sub

    Private Sub lstMunicipios_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lstMunicipios.KeyUp
        lstMunicipios_MouseUp(lstMunicipios, Nothing)
    End Sub

    Private Sub lstMunicipios_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstMunicipios.MouseUp
        If sender.SelectedIndex <> -1 Then
            Application.DoEvents()
            sender.refresh()
            If cargando = False Then
                Try
                    Cursor.Current = Cursors.WaitCursor
                    cargando = True
                    ComprobarSelectores()
                    cargando = False
                    Cursor.Current = Cursors.Default

                Catch ex As Exception
                End Try

            End If
        End If
    End Sub


    ''' <summary>
    ''' filtro is a quoted list of province ids. An empty value lists every municipality. Distinct
    ''' names are added as strings, sorted, and left unselected.
    ''' </summary>
    Private Sub CargarMunicipios(Optional ByVal filtro As String = "")
        Try
            Dim query As String = _
                    "Select distinct NMUNI " & _
                    "from administracionOnline.dbo.territorio_7 "

            If filtro <> "" Then
                query &= "where IdProv in (" & filtro & ") "
            End If
            query &= "order by 1 "
            Dim ds As New DataSet

            ds = WebDs.MyReader(query, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            lstMunicipios.Items.Clear()
            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    lstMunicipios.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                Next

                For i As Integer = 0 To lstMunicipios.ItemCount - 1
                    lstMunicipios.SetSelected(i, False)
                Next
            End If
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error cargando listado de municipios: " & vbNewLine & ex.Message(), "Simmix", _
                    MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Only the detail grid is loaded here. The summary and map tabs load when they are selected.
    ''' </summary>
    Private Sub btnCalcular_Click(sender As System.Object, e As System.EventArgs) Handles btnCalcular.Click
        CargarListado()
    End Sub

    ''' <summary>
    ''' Builds the summary on tab 1: a Principal/Secundaria/Total count per competitor brand, plus
    ''' one row for the own network. Concessions become Principal rows. Sales points that differ
    ''' from their concession become Secundaria rows. Both are counted within the selected area.
    ''' </summary>
    Private Sub CargarResumen()
        Try
            ComprobarSelectores()
            Dim query As String = ""
            Dim ds As New DataSet

            ' The CASTs give #a typed columns that the later insert of #secundaria rows must fit.
            ' Both tables list the same 12 columns in the same order, which the insert's sec.*
            ' depends on.
            query = "select IDCONCESION, CODCONCESION, NOMBRE as NOMBRE_INS, " _
                    & "CAST( 'Principal' AS VARCHAR(20)) as TIPO,  NOMBRE as NOMBRE_INS_PPAL, CAST ('' as VARCHAR(50)) as IDPV, " _
                    & "CAST ('' as VARCHAR(50)) as CODPV, NOMBRE as PUNTOVENTA_NOMBRE,  PROVINCIA, MUNICIPIO, CP, DIRECCION " _
                    & " into #a " _
                    & " from concesion_redes_7 where Empresa='" & SqlTexto(UserInfo.nombreRed) & "' and ID_red=" & UserInfo.idRed _
                    & " and IDZONA<>99 and OPEN_POINT<>'1'"

            ' Keeps only the points whose address or postal code differs from their concession,
            ' skipping points that sit at the concession itself.
            query &= "select pv.IDCONCESION, con.CODCONCESION, pv.NOMBRE as NOMBRE_INS," _
                    & "'Secundaria' as TIPO, con.NOMBRE as NOMBRE_INS_PPAL, pv.IDPV, pv.CODPV, " _
                    & "pv.NOMBRE as PUNTOVENTA_NOMBRE, pv.PROVINCIA, pv.MUNICIPIO, pv.CP, pv.DIRECCION " _
                    & " into #secundaria " _
                    & " from puntosventa_redes_7 pv, concesion_redes_7 con " _
                    & " where pv.Empresa='" & SqlTexto(UserInfo.nombreRed) & "' and pv.ID_red=" & UserInfo.idRed _
                    & " and pv.EMPRESA=con.EMPRESA and pv.ID_RED=con.ID_RED and pv.IDCONCESION = con.IDCONCESION" _
                    & " and pv.IDZONA = con.IDZONA and pv.IDZONA<>99 and con.open_point<>'1' " _
                    & " and (pv.direccion<>con.direccion or pv.cp<>con.cp) "


            ' A secondary point is added only when both its CP and its address differ from a
            ' principal row with the same CODCONCESION.
            query &= " insert into #a " _
                    & " select sec.*" _
                    & " from #secundaria sec, #a prin " _
                    & " where sec.CODCONCESION = prin.CODCONCESION And sec.CP <> prin.CP And sec.DIRECCION <> prin.DIRECCION "


            ' #a_filtrada is #a limited by the same province/municipality filter used on the
            ' detail grid.
            query &= "Select * into #a_filtrada from #a "
            If VarCompetencias.var_Provincias <> "" OrElse VarCompetencias.var_Municipios <> "" Then
                Dim filtro As String = ""
                If VarCompetencias.var_Provincias <> "" Then
                    filtro = "where PROVINCIA in (" & VarCompetencias.var_Provincias & ") "
                End If
                If VarCompetencias.var_Municipios <> "" Then
                    If filtro.Length > 0 Then
                        filtro &= "and MUNICIPIO in (" & VarCompetencias.var_Municipios & ")  "
                    Else
                        filtro &= "where MUNICIPIO in (" & VarCompetencias.var_Municipios & ")  "
                    End If
                End If
                If filtro.Length > 0 Then query &= filtro
            End If

            ' #b holds the brand and type of the enabled competitor points. When a filter is set,
            ' REDES is wrapped in a filtered derived table, so competitors are counted over the
            ' same area as the own network.
            query &= "SELECT C.MARCA,C.TIPO INTO #b FROM ADMINISTRACIONONLINE.DBO.USRMARCASCOMPETENCIAONLINE M JOIN "
            If VarCompetencias.var_Provincias <> "" OrElse VarCompetencias.var_Municipios <> "" Then
                query &= "(Select * from GEO_REDES.DBO.REDES "
                Dim filtro As String = ""
                If VarCompetencias.var_Provincias <> "" Then
                    filtro = "where PROVINCIA in (" & VarCompetencias.var_Provincias & ") "
                End If
                If VarCompetencias.var_Municipios <> "" Then
                    If filtro.Length > 0 Then
                        filtro &= "and MUNICIPIO in (" & VarCompetencias.var_Municipios & ")  "
                    Else
                        filtro &= "where MUNICIPIO in (" & VarCompetencias.var_Municipios & ")  "
                    End If
                End If
                If filtro.Length > 0 Then query &= filtro
                query &= ") C "
            Else
                query &= "GEO_REDES.DBO.REDES C "
            End If
            query &= "ON M.PRODUCT collate Modern_Spanish_CI_AS = C.PRODUCT "
            query &= "AND M.MARCA collate Modern_Spanish_CI_AS=C.MARCA WHERE "
            query &= "m.iduser='" & SqlTexto(UserInfo.IdUser) & "' and m.passuser='" & SqlTexto(UserInfo.PassUser) & "' "
            query &= "and m.product='" & SqlTexto(UserInfo.Product) & "' and m.bbdd='" & SqlTexto(UserInfo.DataBase) & "' "

            ' Two grouped counts, each with a zero in the other column, are combined with UNION
            ' ALL and then summed per brand. Example: brand X with 5 Principal and 3 Secundaria
            ' gives rows (X,5,0) and (X,0,3), which become X,5,3,8. A brand with only one type
            ' gets 0 in the other column.
            query &= "SELECT MARCA, Sum(CONT_PPAL) AS Principal, "
            query &= "Sum(CONT_SEC)  AS Secundaria, "
            query &= "Sum(CONT_PPAL) + Sum(CONT_SEC) as Total "
            query &= "FROM   (SELECT MARCA, Count(TIPO) AS CONT_PPAL, 0 AS CONT_SEC "
            query &= "FROM   #b "
            query &= "WHERE  TIPO = 'Principal' "
            query &= "GROUP  BY MARCA "
            query &= "UNION ALL "
            query &= "SELECT MARCA, 0 AS CONT_PPAL, Count(TIPO) AS CONT_SEC "
            query &= "FROM   #b "
            query &= "WHERE  TIPO = 'Secundaria' "
            query &= "GROUP  BY MARCA) A "
            query &= "GROUP  BY MARCA "

            ' The own-network row is labelled with nombreGeoRedes in upper case. Its counts come
            ' from cross-joining two one-row counts over #a_filtrada.
            query &= "UNION "
            query &= "SELECT '" & SqlTexto(UserInfo.nombreGeoRedes.ToUpper()) & "', "
            query &= "a.CONT          AS Principal, "
            query &= "b.CONT          AS Secundaria, "
            query &= "a.CONT + b.CONT AS Total "
            query &= "FROM   (SELECT Count(TIPO) AS CONT "
            query &= "FROM   #a_filtrada "
            query &= "WHERE  TIPO = 'Principal') a, "
            query &= "(SELECT Count(TIPO) AS CONT "
            query &= "FROM   #a_filtrada "
            query &= "WHERE  TIPO = 'Secundaria') b "
            query &= "ORDER  BY 1 "


            ds = WebDs.MyReader(query, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            Me.GridControl2.DataSource = Nothing
            Me.GridControl2.DataSource = ds.Tables("Table")
            Me.GridView2.OptionsBehavior.Editable = False
            ' Columns are first sized to their content, then stretched to fill the grid width.
            Me.GridView2.BestFitColumns()
            Me.GridView2.OptionsView.ColumnAutoWidth = True

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error cargando grid: " & vbNewLine & ex.Message(), "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Embeds a fresh frmMapaCoberturas in the third tab on each visit, passing the just-rebuilt
    ''' VarCompetencias. Any earlier map is removed and disposed first, so the tab holds only one.
    ''' </summary>
    Private Sub CargarMapa()
        Try
            ComprobarSelectores()
            Dim tabFinal As DevExpress.XtraTab.XtraTabPage = XtraTabControl1.TabPages(2)
            If tabFinal.Controls.Count > 0 Then
                Dim anterior As Control = tabFinal.Controls(0)
                tabFinal.Controls.RemoveAt(0)
                anterior.Dispose()
            End If
            Dim frmMapaComp As New frmMapaCoberturas
            frmMapaComp.fromRedesCompetencia = True
            frmMapaComp.gridCompetencia = VarCompetencias
            ' A Form must stop being top-level before it can be hosted as a child control inside
            ' the tab page.
            frmMapaComp.TopLevel = False
            frmMapaComp.Parent = XtraTabControl1.TabPages(2)
            frmMapaComp.Dock = DockStyle.Fill
            frmMapaComp.ControlBox = False
            frmMapaComp.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frmMapaComp.Show()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error cargando mapa: " & vbNewLine & ex.Message(), "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the grid of the selected tab through a composite link in landscape. The map tab
    ''' assigns no component, but SelectedPageChanged disables this button there.
    ''' </summary>
    Private Sub btnImprimir_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnImprimir.ItemClick
        Dim sistemaImpresion As New DevExpress.XtraPrinting.PrintingSystem()
        Dim compositeLink As New DevExpress.XtraPrintingLinks.CompositeLink(sistemaImpresion)
        Dim printableLink As New DevExpress.XtraPrinting.PrintableComponentLink()

        Select Case XtraTabControl1.SelectedTabPageIndex
            Case 0
                printableLink.Component = GridControl1
            Case 1
                printableLink.Component = GridControl2
            Case 2

        End Select
        compositeLink.Links.Add(printableLink)
        compositeLink.EnablePageDialog = True
        compositeLink.Landscape = True
        With compositeLink.Margins
            .Left = 3
            .Right = 3
            .Top = 8
            .Bottom = 50
        End With
        ' The form is hidden while the preview dialog is open and shown again after it closes. The
        ' print objects are then disposed.
        Me.Opacity = 0
        compositeLink.ShowRibbonPreviewDialog(Me.LookAndFeel)
        Me.Opacity = 1
        printableLink.Dispose()
        compositeLink.Dispose()
        sistemaImpresion.Dispose()
    End Sub

    ''' <summary>
    ''' Tab 2 disables printing and rebuilds the map. Tab 1 recomputes the summary on every visit.
    ''' Tab 0 only re-enables printing and keeps its last loaded data.
    ''' </summary>
    Private Sub XtraTabControl1_SelectedPageChanged(sender As System.Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        If XtraTabControl1.SelectedTabPageIndex = 2 Then
            btnImprimir.Enabled = False
            CargarMapa()
        Else
            btnImprimir.Enabled = True
        End If
        If XtraTabControl1.SelectedTabPageIndex = 1 Then
            CargarResumen()
        End If
    End Sub
End Class
