Imports PELRAVEL_Base
Imports DevExpress.XtraEditors
Imports ZENVORIO.SIMMIX_MAP.Declaraciones
Imports ZENVORIO.SIMMIX_MAP.Funciones
Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl


#Region "CARGAR COMBOS"


    ''' <summary>
    ''' Relleno los AREAS MANAGER existentes en la bd
    ''' </summary>
    Private Sub RellenarAreasManager()
        Dev_LstAM.Items.Clear()

        Dim longitud As Integer = 0
        ' The first query only measures the widest IDARMA for the current network, so that every
        ' code in the list can be left-padded to one common width.
        Dim sql As String = "SELECT max(len(IDARMA)) FROM ARMA_Redes_7 WHERE ID_RED='" + UserInfo.idRed + "'"
        Dim ds As New DataSet
        ds = WebDs.MyReader(sql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        ' An aggregate query returns one row even when the network has no rows, and MAX then gives
        ' NULL, whose ToString is empty, so longitud falls back to 2. A non-empty value such as
        ' "3" is turned into the Integer 3 by implicit conversion.
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                If ds.Tables("Table").Rows(i).Item(0).ToString <> String.Empty Then
                    longitud = ds.Tables("Table").Rows(i).Item(0).ToString
                Else
                    longitud = 2
                End If
            Next
        End If

        ' pad holds longitud zeros, for example "000" when longitud is 3.
        Dim pad As String = String.Empty
        For n As Integer = 0 To longitud - 1
            pad += "0"
        Next

        ' Each code is cast to varchar, prefixed with pad and cut to its last longitud characters.
        ' With longitud 3, IDARMA 7 becomes RIGHT('0007', 3) = "007", so the text order of the
        ' list matches the numeric order.
        Dim sql2 As String = "SELECT RIGHT('" + pad + "'+cast(IDARMA AS varchar)," + CStr(longitud) + "),NOMBRE FROM ARMA_Redes_7 WHERE ID_RED='" + UserInfo.idRed + "'  ORDER BY IDARMA"
        ' The previous result tables are dropped before the second read, and ds is then replaced
        ' by the new DataSet that MyReader returns.
        ds.Tables.Clear()
        ds = WebDs.MyReader(sql2, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                ' Items read as "code | name", for example "007 | Norte".
                Dev_LstAM.Items.Add(ds.Tables("Table").Rows(i).Item(0) & " | " & ds.Tables("Table").Rows(i).Item(1))
            Next
        End If
        ' Item 0 is explicitly deselected, so the list starts with no active choice.
        Dev_LstAM.SetSelected(0, False)

        'Limpio los Combos que dependen de los areas managers
        Dev_LstZonas.Items.Clear()
        ' Zones, dealerships and points of sale are filled from an area manager choice, so they
        ' are emptied along with it whenever the area managers are reloaded.
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()

    End Sub

    ''' <summary>
    ''' Clicking a group caption deselects its own list and empties every list below it in the
    ''' chain: zone, dealership, point of sale, province, municipality, postcode. The text filter is
    ''' cleared and disabled because it is only turned on once municipalities are loaded for chosen
    ''' provinces.
    ''' </summary>
    Private Sub GrpZonas_Click(sender As Object, e As EventArgs) Handles GrpZonas.Click
        DeseleccionarCombo(Dev_LstZonas)
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    ''' <summary>
    ''' Area managers head the chain, so everything below is emptied, zones included. The lists stay
    ''' empty until a new choice reloads them.
    ''' </summary>
    Private Sub GrpAM_Click(sender As Object, e As EventArgs) Handles GrpAM.Click
        DeseleccionarCombo(Dev_LstAM)
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub
#End Region

#Region "CARGAR COMBOS"

    ''' <summary>
    ''' KeyUp handlers pass Nothing as the event arguments to the matching MouseUp handler, which
    ''' never reads e. Keyboard navigation therefore reloads dependent lists exactly as a click
    ''' does.
    ''' </summary>
    Private Sub Dev_LstZonas_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstZonas.KeyUp
        Dev_LstZonas_MouseUp(Dev_LstZonas, Nothing)
    End Sub

    Private Sub Dev_LstAM_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAM.KeyUp
        Dev_LstAM_MouseUp(Dev_LstAM, Nothing)
    End Sub

    ''' <summary>
    ''' A zone choice resets everything below it, then reloads dealerships and provinces for the
    ''' selected zones.
    ''' </summary>
    Private Sub Dev_LstZonas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstZonas.MouseUp

        ' A click that selects nothing (SelectedIndex -1) does nothing, so the dependent lists
        ' keep their content.
        If sender.SelectedIndex() <> -1 Then
            ultimaConsulta = String.Empty
            ' DoEvents and Refresh repaint the new selection before the slower queries below run.
            Application.DoEvents()
            sender.Refresh()
            ' While cargando is True, the selection is only repainted and no dependent list is
            ' emptied or reloaded.
            If cargando = False Then
                Dev_LstConcesiones.Items.Clear()
                Dev_LstPtosVenta.Items.Clear()
                Dev_LstProvincia.Items.Clear()
                Dev_LstMunicipio.Items.Clear()
                Dev_txtFiltro.Text = String.Empty
                Dev_txtFiltro.Enabled = False
                Dev_LstCP.Items.Clear()
                ' ComprobarSelectores runs before any Rellenar call, so whatever it sets up is in
                ' place when the queries are built.
                ComprobarSelectores()
                RellenarConcesiones()
                ' Points of sale are emptied again after the dealerships reload, so they stay
                ' empty until a dealership is chosen.
                Dev_LstPtosVenta.Items.Clear()
                RellenarProvincias()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dealership caption click: deselects dealerships and empties points of sale and everything
    ''' below them.
    ''' </summary>
    Private Sub GrpConcesiones_Click(sender As Object, e As EventArgs) Handles GrpConcesiones.Click
        DeseleccionarCombo(Dev_LstConcesiones)
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstConcesiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstConcesiones.KeyUp
        Dev_LstConcesiones_MouseUp(Dev_LstConcesiones, Nothing)
    End Sub

    ''' <summary>
    ''' Unlike the zone handler, this one does not check SelectedIndex, so even a click that leaves
    ''' nothing selected resets and reloads the lists below.
    ''' </summary>
    Private Sub Dev_LstConcesiones_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstConcesiones.MouseUp

        If cargando = False Then
            ultimaConsulta = String.Empty
            Application.DoEvents()
            sender.Refresh()

            ' Points of sale are only cleared and refilled when UserInfo.PuntosVenta is set, which
            ' is also the only case where their group is shown.
            If UserInfo.PuntosVenta Then
                Dev_LstPtosVenta.Items.Clear()
            End If

            Dev_LstProvincia.Items.Clear()
            Dev_LstMunicipio.Items.Clear()
            Dev_txtFiltro.Text = String.Empty
            Dev_txtFiltro.Enabled = False
            Dev_LstCP.Items.Clear()
            ComprobarSelectores()
            If UserInfo.PuntosVenta Then
                RellenarPuntosVenta()
            End If
            RellenarProvincias()
        End If
    End Sub

    ''' <summary>
    ''' Point-of-sale caption click: deselects that list and empties province, municipality and
    ''' postcode.
    ''' </summary>
    Private Sub grpPtosVentas_Click(sender As Object, e As EventArgs) Handles grpPtosVenta.Click
        DeseleccionarCombo(Dev_LstPtosVenta)
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstPtosVenta_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPtosVenta.KeyUp
        Dev_LstPtosVenta_MouseUp(Dev_LstPtosVenta, Nothing)
    End Sub

    ''' <summary>
    ''' A point-of-sale choice resets the lists below it and reloads only provinces.
    ''' </summary>
    Private Sub Dev_LstPtosVenta_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstPtosVenta.MouseUp
        If cargando = False Then
            ultimaConsulta = String.Empty
            Application.DoEvents()
            sender.Refresh()

            Dev_LstProvincia.Items.Clear()
            Dev_LstMunicipio.Items.Clear()
            Dev_txtFiltro.Text = String.Empty
            Dev_txtFiltro.Enabled = False
            Dev_LstCP.Items.Clear()
            ComprobarSelectores()
            RellenarProvincias()
        End If
    End Sub

    ''' <summary>
    ''' Province caption click: deselects provinces and empties municipalities and postcodes.
    ''' </summary>
    Private Sub GrpProvincia_Click(sender As Object, e As EventArgs) Handles GrpProvincia.Click
        DeseleccionarCombo(Dev_LstProvincia)
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstProvincia_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstProvincia.KeyUp
        Dev_LstProvincia_MouseUp(Dev_LstProvincia, Nothing)
    End Sub

    ''' <summary>
    ''' A province choice loads the municipalities of the selected provinces and empties the
    ''' postcodes.
    ''' </summary>
    Private Sub Dev_LstProvincia_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstProvincia.MouseUp
        If sender.SelectedIndex() <> -1 Then
            ultimaConsulta = String.Empty
            Application.DoEvents()
            sender.Refresh()
            If cargando = False Then
                Try
                    Cursor.Current = Cursors.WaitCursor
                    ComprobarSelectores()
                    Dev_txtFiltro.Text = String.Empty
                    ' Only this handler enables the text filter. Every other reset in this file
                    ' clears and disables it.
                    Dev_txtFiltro.Enabled = True
                    Dim sql As String
                    ' With idRed "0", or with no zone chosen, municipalities come straight from
                    ' UserInfo.tablaTerritorio for the selected provinces. These two branches
                    ' build the same query.
                    If UserInfo.idRed = "0" Then
                        sql = String.Format("select nmuni from {0} t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in({1}) " & _
                                            " and tipo <> 'B' " & _
                                            " and IdUser='{2}' and  PassUser='{3}' and  Product='{4}' and  BbDd='{5}'", UserInfo.tablaTerritorio, VarTerritorio.Var_Provincia, CStr(UserInfo.IdUser).Replace("'", "''"), CStr(UserInfo.PassUser).Replace("'", "''"), UserInfo.Product, UserInfo.DataBase)
                        sql += "group by nmuni order by nmuni"
                    Else
                        ' Var_Provincia, Var_Zona and Var_Concesion are placed inside IN (...), so
                        ' each must already be a comma-separated list of SQL values.
                        If VarTerritorio.Var_Zona = String.Empty Then
                            sql = String.Format("select nmuni from {0} t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in({1}) " & _
                                           " and tipo <> 'B' " & _
                                           " and IdUser='{2}' and  PassUser='{3}' and  Product='{4}' and  BbDd='{5}'", UserInfo.tablaTerritorio, VarTerritorio.Var_Provincia, CStr(UserInfo.IdUser).Replace("'", "''"), CStr(UserInfo.PassUser).Replace("'", "''"), UserInfo.Product, UserInfo.DataBase)
                            sql += "group by nmuni order by nmuni"
                        Else
                            ' This batch has two statements. The first stores the province's
                            ' municipalities in the temporary table #t. The second keeps only
                            ' those that appear in red_redes_7 for this network and the chosen
                            ' zones. dataBaseRED is written directly in front of red_redes_7, so
                            ' it must carry its own separator.
                            sql = String.Format("SELECT nmuni INTO   #t FROM   administracionOnline.dbo.territorio_7 t,        administracionOnline.dbo.usrProvinciasOnline p WHERE  t.idprov = p.idprov        AND t.idprov IN({0})        AND tipo <> 'B'        AND IdUser = '{1}'        AND PassUser = '{2}'        AND Product = '{3}'        AND BbDd = '{4}' GROUP  BY nmuni SELECT t.nmuni FROM   {5}red_redes_7 red,        #t t WHERE  red.NMUNI = t.nmuni        AND red.ID_RED = {6}        AND red.IDZONA IN ({7}) ", VarTerritorio.Var_Provincia, CStr(UserInfo.IdUser).Replace("'", "''"), CStr(UserInfo.PassUser).Replace("'", "''"), UserInfo.Product, UserInfo.DataBase, UserInfo.dataBaseRED, UserInfo.idRed, VarTerritorio.Var_Zona)
                            ' The dealership filter is appended before GROUP BY so that it joins
                            ' the WHERE clause of the second statement.
                            If VarTerritorio.Var_Concesion <> String.Empty Then
                                sql += String.Format(" and red.IDCONCESION in ({0}) ", VarTerritorio.Var_Concesion)
                            End If
                            ' Grouping by name returns each municipality once, even when it
                            ' appears under several zones or dealerships.
                            sql += " group by t.nmuni order by t.nmuni"
                        End If
                    End If
                    Dim ds As New DataSet
                    ds = WebDs.MyReader(sql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

                    ' BeginUpdate and EndUpdate batch the adds into a single repaint.
                    Dev_LstMunicipio.BeginUpdate()

                    Dev_LstMunicipio.Items.Clear()
                    ' Postcodes depend on municipalities, so they are emptied along with them.
                    Dev_LstCP.Items.Clear()
                    If ds.Tables("Table").Rows.Count > 0 Then
                        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                            Dev_LstMunicipio.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                        Next
                    End If
                    Dev_LstMunicipio.EndUpdate()
                    Dev_LstMunicipio.UnSelectAll()

                Catch ex As Exception
                    ' Any error while querying or filling is shown in a message box and not
                    ' rethrown, so the cursor reset below still runs.
                    XtraMessageBox.Show(String.Format("Error rellenando combos: {0}{1}", Chr(13) + Chr(10), ex.Message), "Simmix", MessageBoxButtons.OK)
                End Try
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Municipality caption click: deselects municipalities and empties postcodes.
    ''' </summary>
    Private Sub GrpMunicipio_Click(sender As Object, e As EventArgs) Handles GrpMunicipio.Click
        DeseleccionarCombo(Dev_LstMunicipio)
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstMunicipio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstMunicipio.KeyUp
        Dev_LstMunicipio_MouseUp(Dev_LstMunicipio, Nothing)
    End Sub

    ''' <summary>
    ''' A municipality choice loads the postcodes of the selected municipalities within the selected
    ''' provinces.
    ''' </summary>
    Private Sub Dev_LstMunicipio_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMunicipio.MouseUp
        If sender.SelectedIndex() <> -1 Then
            ultimaConsulta = String.Empty
            Application.DoEvents()
            sender.Refresh()
            If cargando = False Then
                ' BeginUpdate is called before Try, and the matching EndUpdate sits in Finally, so
                ' the list is redrawn even if the query fails.
                Dev_LstCP.BeginUpdate()
                Try
                    Cursor.Current = Cursors.WaitCursor
                    ComprobarSelectores()
                    Dim sql As String
                    ' Postcodes are zero-padded to five characters. cp_terr 8001 becomes
                    ' RIGHT('000008001', 5) = "08001". Grouping by cp_terr lists each code once.
                    sql = String.Format("select RIGHT('00000'+cast(cp_terr AS varchar),5) as CPOST from {0} t, administracionOnline.dbo.usrProvinciasOnline p  where t.idprov=p.idprov and p.idprov in({1}) " & _
                                        " and nmuni in({2}) " & _
                                        " and IdUser='{3}' and  PassUser='{4}' and  Product='{5}' and  BbDd='{6}'", UserInfo.tablaTerritorio, VarTerritorio.Var_Provincia, VarTerritorio.Var_Municipio, CStr(UserInfo.IdUser).Replace("'", "''"), CStr(UserInfo.PassUser).Replace("'", "''"), UserInfo.Product, UserInfo.DataBase)
                    sql += "group by cp_terr order by cp_terr"
                    Dev_LstCP.Items.Clear()
                    Dim ds As New DataSet
                    ds = WebDs.MyReader(sql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

                    If ds.Tables("Table").Rows.Count > 0 Then
                        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                            Dev_LstCP.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                        Next
                    End If
                Catch ex As Exception
                    XtraMessageBox.Show(String.Format("Error rellenando combos: {0}{1}", Chr(13) + Chr(10), ex.Message), "Simmix", MessageBoxButtons.OK)
                Finally
                    ' Whatever the outcome, the postcode list ends unselected.
                    Dev_LstCP.EndUpdate()
                    Dev_LstCP.UnSelectAll()
                End Try
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Postcodes are the last link in the chain, so only their own selection is dropped.
    ''' </summary>
    Private Sub GrpCP_Click(sender As Object, e As EventArgs) Handles GrpCP.Click
        Application.DoEvents()
        sender.Refresh()
        DeseleccionarCombo(Dev_LstCP)
    End Sub

    ''' <summary>
    ''' Clicking the channel caption reloads channels from scratch, which also empties subchannels.
    ''' </summary>
    Private Sub GrpCanales_Click(sender As Object, e As EventArgs) Handles GrpCanales.Click
        RellenarCanales()
    End Sub

    ''' <summary>
    ''' The dialog's StartPosition and tipoAgrupado are set before ShowDialog, which blocks until
    ''' the dialog closes.
    ''' </summary>
    Private Sub btnICanales_Click(sender As Object, e As EventArgs)
        frmAgrupados.StartPosition = FormStartPosition.CenterScreen
        frmAgrupados.tipoAgrupado = "CANALES"
        frmAgrupados.ShowDialog()
    End Sub

    Private Sub Dev_LstCanales_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCanales.KeyUp
        Dev_LstCanales_MouseUp(Dev_LstCanales, Nothing)
    End Sub

    ''' <summary>
    ''' A channel choice reloads subchannels for the selected channels, except for galvaliaVO, whose
    ''' subchannel group is hidden.
    ''' </summary>
    Private Sub Dev_LstCanales_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstCanales.MouseUp
        If sender.SelectedIndex() <> -1 Then
            ultimaConsulta = String.Empty
            If UserInfo.Product <> "galvaliaVO" Then
                Application.DoEvents()
                sender.Refresh()
                Dim strValoresCombo As String = String.Empty
                ComprobarSelectores()

                Dev_LstSubCanales.Items.Clear()
                ' Var_Canales is placed inside IN (...), so it must already be a list of quoted
                ' SQL values. DISTINCT lists a subchannel once even when several selected channels
                ' share it.
                Dim strSQL As String = String.Format("SELECT distinct subcanal FROM administracionOnline.dbo.canal_subcanal WHERE canal in({0}) and product='{1}' order by subcanal", VarCanales.Var_Canales, UserInfo.Product)

                Dim ds As New DataSet
                ds = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                If ds.Tables("Table").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                        Dev_LstSubCanales.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                    Next
                End If
                Dev_LstCanales.Refresh()
            End If
            ' For every product, including galvaliaVO, the subchannel list ends unselected.
            Dev_LstSubCanales.UnSelectAll()
        End If
    End Sub

    Private Sub GrpSubCanales_Click(sender As Object, e As EventArgs) Handles GrpSubCanales.Click
        Dev_LstSubCanales.UnSelectAll()
    End Sub

    Private Sub Dev_LstSubCanales_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstSubCanales.KeyUp
        Dev_LstSubCanales_MouseUp(Dev_LstSubCanales, Nothing)
    End Sub

    ''' <summary>
    ''' Subchannels feed no other list, so a choice only resets ultimaConsulta.
    ''' </summary>
    Private Sub Dev_LstSubCanales_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSubCanales.MouseUp
        ultimaConsulta = String.Empty
        Dev_LstSubCanales.Refresh()
    End Sub

    ''' <summary>
    ''' Clicking these captions reloads the list in full, which also drops its selection.
    ''' </summary>
    Private Sub GrpActividad_Click(sender As Object, e As EventArgs) Handles GrpActividad.Click
        Application.DoEvents()
        sender.Refresh()
        RellenarActividad()
    End Sub

    Private Sub GrpTipoMatricula_Click(sender As Object, e As EventArgs) Handles GrpTipoMatricula.Click
        Application.DoEvents()
        sender.Refresh()
        RellenarTipoMatricula()
    End Sub

    Private Sub GrpServicio_Click(sender As Object, e As EventArgs) Handles GrpServicio.Click
        Application.DoEvents()
        sender.Refresh()
        RellenarServicio()
    End Sub

#End Region


#Region "CARGAR COMBOS"
    ''' <summary>
    ''' Carga los valores en los combos de canales
    ''' </summary>
    Private Sub CargarCanales()
        ' RellenarRenting also empties Dev_LstCanales, so it must run before RellenarCanales
        ' refills it.
        RellenarRenting()

        RellenarCanales()
        ' 2wm products do not load registration types or services here, since their layout does
        ' not show those groups.
        If UserInfo.Product <> "2wm" AndAlso UserInfo.Product <> "2wm_2012" Then
            RellenarTipoMatricula()
        End If

        RellenarActividad()

        If UserInfo.Product <> "2wm" AndAlso UserInfo.Product <> "2wm_2012" Then
            RellenarServicio()
        End If
    End Sub


    ''' <summary>
    ''' Loads the distinct renting values for the product and leaves each one unselected. Channels
    ''' are emptied here as well.
    ''' </summary>
    Public Sub RellenarRenting()

        Dim strValoresCombo As String = String.Empty

        Dev_LstRenting.Items.Clear()
        Dev_LstCanales.Items.Clear()
        Dim strSQL As String = String.Format("SELECT distinct renting FROM administracionOnline.dbo.CANAL_SUBCANAL WHERE product='{0}' order by renting", UserInfo.Product)

        Dim ds As New DataSet
        ds = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_LstRenting.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If

        For i = 0 To Dev_LstRenting.ItemCount - 1
            Dev_LstRenting.SetSelected(i, False)
        Next

    End Sub

    ''' <summary>
    ''' Reloads channels for the product and empties subchannels, which depend on the channel
    ''' choice.
    ''' </summary>
    Public Sub RellenarCanales()

        Dim strValoresCombo As String = String.Empty

        Dev_LstSubCanales.Items.Clear()
        Dev_LstCanales.Items.Clear()
        Dim strSQL As String = String.Format("SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL where product='{0}' order by canal", UserInfo.Product)

        Dim ds As New DataSet
        ds = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_LstCanales.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If

        seleccionarCanalesUsuario(Dev_LstCanales)

        ' Runs after seleccionarCanalesUsuario, so the list ends with no item selected.
        For i = 0 To Dev_LstCanales.ItemCount - 1
            Dev_LstCanales.SetSelected(i, False)
        Next
    End Sub


    ''' <summary>
    ''' The same list serves two purposes: registration types for most products, and the age filter
    ''' for galvaliaVO. For galvaliaVO its group is captioned "Edad".
    ''' </summary>
    Public Sub RellenarTipoMatricula()
        If UserInfo.Product <> "galvaliaVO" Then
            Dim strValoresCombo As String = String.Empty
            Dev_LstTipoMatricula.Items.Clear()
            ' Items read as "ID | TIPO", in ID order.
            Dim strSQL As String = String.Format("SELECT ID, TIPO FROM administraciononline.dbo.claves where producto='{0}' and clave='CLAVE' ORDER BY ID", UserInfo.Product)

            Dim ds As New DataSet
            ds = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstTipoMatricula.Items.Add(String.Format("{0} | {1}", ds.Tables("Table").Rows(i).Item(0), ds.Tables("Table").Rows(i).Item(1)))
                Next
            End If

            seleccionarTipoMatriculaUsuario(Dev_LstTipoMatricula)

        ElseIf UserInfo.Product = "galvaliaVO" Then
            Dim strValoresCombo As String = String.Empty
            Dev_LstTipoMatricula.BeginUpdate()

            Dim clave As String = String.Empty
            Dev_LstTipoMatricula.Items.Clear()
            ' Ages come from edadusado, with idmes converted to int so that the comparisons below
            ' are numeric.
            Dim strSQL As String = "select convert(int,idmes) as idmes,meses from edadusado order by 1"

            Dim ds As New DataSet
            ds = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    ' idmes is zero-padded to three digits. For example, 5 gives "005", 42 gives
                    ' "042" and 120 stays "120", so the item text sorts like the numbers.
                    If ds.Tables("Table").Rows(i).Item(0) < 10 Then
                        clave = "00" + ds.Tables("Table").Rows(i).Item(0).ToString
                    ElseIf ds.Tables("Table").Rows(i).Item(0) < 100 Then
                        clave = "0" + ds.Tables("Table").Rows(i).Item(0).ToString
                    Else
                        clave = ds.Tables("Table").Rows(i).Item(0).ToString
                    End If
                    Dev_LstTipoMatricula.Items.Add(String.Format("{0} | {1}", clave, ds.Tables("Table").Rows(i).Item(1)))
                Next
            End If
            Dev_LstTipoMatricula.EndUpdate()
        End If

        ' Both branches end here, so the list is always left with no item selected.
        For i = 0 To Dev_LstTipoMatricula.ItemCount - 1
            Dev_LstTipoMatricula.SetSelected(i, False)
        Next

    End Sub

#End Region

End Class
End Namespace
