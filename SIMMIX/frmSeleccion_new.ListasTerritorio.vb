Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports PELRAVEL_Base
Imports SimplificadorWF

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "ZONAS"

    ''' <summary>
    ''' Region change: resets every list below region level (zones, concessions, points of sale,
    ''' provinces, municipalities, postal codes) and disables the filter box, then refills provinces
    ''' and area managers. The zones list stays empty here; RellenarAreasManager clears it again at
    ''' its end.
    ''' </summary>
    Private Sub Dev_LstRegiones_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstRegiones.MouseUp
        ultimaConsulta = ""

        ' DoEvents lets the clicked list repaint its new selection before the slower clears and
        ' database reloads run.
        Application.DoEvents()
        sender.Refresh()
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        ' The filter box is re-enabled in Dev_LstProvincia_MouseUp once municipalities are loaded,
        ' so it stays unusable until a province is chosen.
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        ' Selectors are evaluated before any list is refilled; each MouseUp handler in this file
        ' keeps this order.
        ComprobarSelectores()
        RellenarProvincias()

        RellenarAreasManager()
    End Sub

    ''' <summary>
    ''' Fills the area-manager list for the current network as "code | name" items. Codes are
    ''' zero-padded to the length of the longest code, so all items line up.
    ''' </summary>
    Private Sub RellenarAreasManager()
        Dev_LstAM.Items.Clear()

        Dim vcount = 0


        ' MAX over the network's codes gives one row. When the network has no codes, the value is
        ' NULL, which reads back as an empty string, and the width falls back to 2.
        Dim xSQL = "SELECT max(len(IDARMA)) FROM ARMA_Redes_7 WHERE ID_RED='" & Replace(UserInfo.idRed, "'", "''") & "'"
        Dim ds As New DataSet
        ds = WebDs.MyReader(xSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                If Not ds.Tables("Table").Rows(i).Item(0).ToString = "" Then
                    ' The width is taken from the last row read, which is the only row for a MAX
                    ' query.
                    vcount = ds.Tables("Table").Rows(i).Item(0).ToString
                Else
                    vcount = 2
                End If
            Next
        End If

        ' Builds a string of vcount zeros to prefix each code. Example: if the longest code has 3
        ' digits, cero is "000" and RIGHT('000'+'7',3) gives "007".
        Dim cero = ""
        For n = 0 To vcount - 1
            cero = cero & "0"
        Next
        xSQL = "SELECT RIGHT('" & cero & "'+cast(IDARMA AS varchar)," & vcount & "),NOMBRE FROM ARMA_Redes_7 WHERE ID_RED='" & Replace(UserInfo.idRed, "'", "''") & "' " &
            " ORDER BY IDARMA"

        ds.Tables.Clear()
        ds = WebDs.MyReader(xSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                ' Each item is "padded code | NOMBRE", for example "007 | North".
                Dev_LstAM.Items.Add(ds.Tables("Table").Rows(i).Item(0) & " | " & ds.Tables("Table").Rows(i).Item(1))
            Next
        End If

        Dev_LstAM.SetSelected(0, False)

        ' Lists below area-manager level are emptied because their contents depended on the
        ' previous network selection.
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
    End Sub

    ''' <summary>
    ''' Clicking a group box deselects its own list and empties every list below that level. The
    ''' hierarchy is zone, concession, point of sale, province, municipality, postal code, and each
    ''' group handler follows it.
    ''' </summary>
    Private Sub GrpZonas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpZonas.Click
        DeseleccionarCombo(Dev_LstZonas)
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    ''' <summary>
    ''' The area-manager group also clears zones, which sit beside area managers under the region.
    ''' </summary>
    Private Sub GrpAM_Click(sender As Object, e As EventArgs) Handles GrpAM.Click
        DeseleccionarCombo(Dev_LstAM)
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub
    ''' <summary>
    ''' Keyboard selection reuses the mouse handler. The MouseUp handlers never read e, so passing
    ''' Nothing is enough.
    ''' </summary>
    Private Sub Dev_LstZonas_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstZonas.KeyUp
        Dev_LstZonas_MouseUp(Dev_LstZonas, Nothing)
    End Sub

    Private Sub Dev_LstAM_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAM.KeyUp
        Dev_LstAM_MouseUp(Dev_LstAM, Nothing)
    End Sub
    Private Sub Dev_LstZonas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstZonas.MouseUp
        ' Ignores clicks that leave nothing selected, so lists below keep their contents.
        If sender.SelectedIndex = -1 Then Exit Sub

        ultimaConsulta = ""

        Application.DoEvents()
        sender.Refresh()

        ' The cargando check comes after the repaint, so the selection still shows, but no list is
        ' touched.
        If cargando = True Then
            Exit Sub
        End If

        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        ComprobarSelectores()
        ' Concessions are refilled for the chosen zones. Points of sale stay empty until a
        ' concession is picked.
        RellenarConcesiones()
        Dev_LstPtosVenta.Items.Clear()
        RellenarProvincias()
    End Sub
#End Region

#Region "CONCESION"

    Private Sub GrpConcesiones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpConcesiones.Click
        DeseleccionarCombo(Dev_LstConcesiones)
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstConcesiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstConcesiones.KeyUp
        Dev_LstConcesiones_MouseUp(Dev_LstConcesiones, Nothing)
    End Sub
    Private Sub Dev_LstConcesiones_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstConcesiones.MouseUp
        ' Unlike the zone and province handlers, this one has no empty-selection check, so a
        ' deselect also clears and reloads the lists below.
        If cargando Then Exit Sub

        ultimaConsulta = ""

        Application.DoEvents()
        sender.Refresh()
        ' Points of sale are cleared and refilled only when UserInfo.PuntosVenta is set. Otherwise
        ' that list keeps its current items.
        If UserInfo.PuntosVenta Then Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        ComprobarSelectores()
        If UserInfo.PuntosVenta Then RellenarPuntosVenta()
        RellenarProvincias()
    End Sub

#End Region

#Region "PUNTOS VENTA"

    Private Sub grpPtosVentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpPtosVenta.Click
        DeseleccionarCombo(Dev_LstPtosVenta)
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstPtosVenta_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPtosVenta.KeyUp
        Dev_LstPtosVenta_MouseUp(Dev_LstPtosVenta, Nothing)
    End Sub

    Private Sub Dev_LstPtosVenta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstPtosVenta.MouseUp
        If cargando Then Exit Sub

        ultimaConsulta = ""

        Application.DoEvents()
        sender.Refresh()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        ComprobarSelectores()
        RellenarProvincias()
    End Sub

#End Region

#Region "PROVINCIA"

    Private Sub GrpProvincia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpProvincia.Click
        DeseleccionarCombo(Dev_LstProvincia)
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstProvincia_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstProvincia.KeyUp
        Dev_LstProvincia_MouseUp(Dev_LstProvincia, Nothing)
    End Sub
    Private Sub Dev_LstProvincia_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstProvincia.MouseUp
        ' Loads the municipalities of the selected provinces into Dev_LstMunicipio. Municipalities
        ' of type 'B' are excluded, and the user's row in usrProvinciasOnline (user, password,
        ' product, database) limits which provinces count.
        If sender.SelectedIndex = -1 Then Exit Sub

        ultimaConsulta = ""

        Application.DoEvents()
        sender.Refresh()
        ' cargando is checked after the repaint, so a click during loading only refreshes the
        ' list.
        If cargando Then Exit Sub

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The query below reads VarTerritorio.Var_Provincia, Var_Zona and Var_Concesion, so
            ' selectors are evaluated first.
            ComprobarSelectores()

            Dev_txtFiltro.Text = ""
            Dev_txtFiltro.Enabled = True
            Dim xsql As String
            ' Network "0", or no zone selected, both use the plain municipality query without any
            ' network join.
            If UserInfo.idRed = "0" Then
                xsql = String.Format("select nmuni from {0} t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in({1}) " &
                                          " and tipo <> 'B' " &
                                          " and IdUser='{2}' and " &
                                          " PassUser='{3}' and " &
                                          " Product='{4}' and " &
                                          " BbDd='{5}'", UserInfo.tablaTerritorio, VarTerritorio.Var_Provincia, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"))

                ' No space is needed before "group by" because the preceding text ends with a
                ' closing quote.
                xsql = xsql & "group by nmuni order by nmuni"
            Else
                If VarTerritorio.Var_Zona = "" Then
                    xsql = String.Format("select nmuni from {0} t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in({1}) " &
                                          " and tipo <> 'B' " &
                                          " and IdUser='{2}' and " &
                                          " PassUser='{3}' and " &
                                          " Product='{4}' and " &
                                          " BbDd='{5}'", UserInfo.tablaTerritorio, VarTerritorio.Var_Provincia, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"))

                    xsql = xsql & "group by nmuni order by nmuni"
                Else
                    ' Two statements in one batch: the permitted municipalities go into the temp
                    ' table #t, which is then joined with the network table in
                    ' UserInfo.dataBaseRED. Only municipalities that belong to the current network
                    ' and the selected zones remain.
                    xsql = String.Format("SELECT nmuni INTO   #t " &
"FROM  " + UserInfo.tablaTerritorio + " t, " &
"       administracionOnline.dbo.usrProvinciasOnline p " &
"WHERE  t.idprov = p.idprov " &
"       AND t.idprov IN({0}) " &
"       AND tipo <> 'B' " &
"       AND IdUser = '{1}' " &
"       AND PassUser = '{2}' " &
"       AND Product = '{3}' " &
"       AND BbDd = '{4}' " &
"GROUP  BY nmuni " &
"SELECT t.nmuni " &
"FROM   {5}red_redes_7 red, " &
"       #t t " &
"WHERE  red.NMUNI = t.nmuni " &
"       AND red.ID_RED = {6} " &
"       AND red.IDZONA IN ({7}) ",
 VarTerritorio.Var_Provincia, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"), UserInfo.dataBaseRED,
 UserInfo.idRed, VarTerritorio.Var_Zona)

                    ' The concession filter extends the second SELECT's WHERE. It must be appended
                    ' before the GROUP BY added next.
                    If VarTerritorio.Var_Concesion <> "" Then
                        xsql = xsql & String.Format(" and red.IDCONCESION in ({0}) ", VarTerritorio.Var_Concesion)
                    End If

                    ' Grouping removes duplicates when a municipality appears in several zones or
                    ' concessions.
                    xsql = xsql & " group by t.nmuni order by t.nmuni"
                End If
            End If

            Dim ds As New DataSet
            ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            ' Repainting is suspended while the list is rebuilt.
            Dev_LstMunicipio.BeginUpdate()

            Dev_LstMunicipio.Items.Clear()
            ' Postal codes depend on the municipality selection, so they are emptied together with
            ' the municipalities.
            Dev_LstCP.Items.Clear()

            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstMunicipio.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If

            Dev_LstMunicipio.EndUpdate()
            DesmarcarLista(Dev_LstMunicipio)

        Catch ex As Exception
            ' Any failure while building the query, reading or filling is reported in one message.
            ' The cursor reset below still runs afterwards.
            XtraMessageBox.Show(String.Format("Error rellenando combos: {0}{1}", vbCrLf, ex.Message), "Simmix",
                                System.Windows.Forms.MessageBoxButtons.OK)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "MUNICIPIO"

    Private Sub GrpMunicipio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpMunicipio.Click
        DeseleccionarCombo(Dev_LstMunicipio)
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstMunicipio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstMunicipio.KeyUp
        Dev_LstMunicipio_MouseUp(Dev_LstMunicipio, Nothing)
    End Sub
    ''' <summary>
    ''' Loads the postal codes of the selected municipalities within the selected provinces into
    ''' Dev_LstCP.
    ''' </summary>
    Private Sub Dev_LstMunicipio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMunicipio.MouseUp
        If sender.SelectedIndex = -1 Then Exit Sub

        ultimaConsulta = ""

        Application.DoEvents()
        sender.Refresh()
        If cargando Then Exit Sub

        Try
            Cursor.Current = Cursors.WaitCursor

            ComprobarSelectores()

            ' CPOST is left-padded to five digits. Example: 8001 becomes '00000'+'8001' =
            ' "000008001", and RIGHT(...,5) gives "08001".
            Dim xsql = String.Format("select RIGHT('00000'+cast(CPOST AS varchar),5) as CPOST from {0} t, administracionOnline.dbo.usrProvinciasOnline p " &
                  " where t.idprov=p.idprov and p.idprov in({1}) " &
                  " and nmuni in({2}) " &
                  " and IdUser='{3}' and " &
                  " PassUser='{4}' and " &
                  " Product='{5}' and " &
                  " BbDd='{6}'", UserInfo.tablaTerritorio, VarTerritorio.Var_Provincia, VarTerritorio.Var_Municipio, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"))

            xsql = xsql & "group by CPOST order by CPOST"


            ' The inner Try/Finally ends the list update even when the query fails. The outer
            ' Catch then shows the error.
            Dev_LstCP.BeginUpdate()
            Try

            Dev_LstCP.Items.Clear()
            Dim ds As New DataSet
            ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstCP.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If

            Finally
                Dev_LstCP.EndUpdate()
            End Try
            DesmarcarLista(Dev_LstCP)

        Catch ex As Exception
            XtraMessageBox.Show(String.Format("Error rellenando combos: {0}{1}", vbCrLf, ex.Message), "Simmix",
                                System.Windows.Forms.MessageBoxButtons.OK)
        End Try

        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "CODIGO POSTAL"

    ''' <summary>
    ''' Postal code is the last level, so this click only deselects it and clears nothing else.
    ''' </summary>
    Private Sub GrpCP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpCP.Click
        Application.DoEvents()
        sender.Refresh()
        DeseleccionarCombo(Dev_LstCP)
    End Sub

#End Region

#Region "CANALES SUBCANALES"

    Private Sub GrpCanales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpCanales.Click
        RellenarCanales()
    End Sub

    ''' <summary>
    ''' Sets tipoAgrupado before ShowDialog, so the form opens in channel mode.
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
    ''' Reloads subchannels for the selected channels. For the galvaliaVO product, the subchannel
    ''' list is not reloaded, but it is still unmarked below.
    ''' </summary>
    Private Sub Dev_LstCanales_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstCanales.MouseUp
        If sender.SelectedIndex = -1 Then Exit Sub

        ultimaConsulta = ""

        If UserInfo.Product <> "galvaliaVO" Then
            Application.DoEvents()
            sender.Refresh()

            ComprobarSelectores()

            Dev_LstSubCanales.Items.Clear()

            Dim inCanales As String = ""
            ' With no channel selected, "''" keeps the IN clause valid instead of producing an
            ' empty IN ().
            If VarCanales.Var_Canales = "" Then
                inCanales = "''"
            Else
                inCanales = VarCanales.Var_Canales
            End If

            ' DISTINCT collapses subchannels shared by several selected channels into one entry.
            Dim xsql = String.Format("SELECT distinct subcanal FROM administracionOnline.dbo.canal_subcanal WHERE canal in({0}) and product='{1}' order by subcanal", inCanales, Replace(UserInfo.Product, "'", "''"))

            Dim ds As New DataSet
            ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstSubCanales.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If

            Dev_LstCanales.Refresh()
        End If

        DesmarcarLista(Dev_LstSubCanales)


    End Sub

    Private Sub GrpSubCanales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpSubCanales.Click
        DesmarcarLista(Dev_LstSubCanales)
    End Sub

    Private Sub Dev_LstSubCanales_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstSubCanales.KeyUp
        Dev_LstSubCanales_MouseUp(Dev_LstSubCanales, Nothing)
    End Sub
    ''' <summary>
    ''' Subchannels have no dependent lists, so a change only invalidates the last query and
    ''' repaints.
    ''' </summary>
    Private Sub Dev_LstSubCanales_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSubCanales.MouseUp
        ultimaConsulta = ""
        Dev_LstSubCanales.Refresh()
    End Sub

#End Region

#Region "RESTO DE VARIABLES"

    Private Sub GrpActividad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpActividad.Click
        Application.DoEvents()
        sender.Refresh()
        RellenarActividad()
    End Sub

    Private Sub GrpTipoMatricula_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpTipoMatricula.Click
        Application.DoEvents()
        sender.Refresh()
        RellenarTipoMatricula()
    End Sub

    Private Sub GrpServicio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpServicio.Click
        Application.DoEvents()
        sender.Refresh()
        RellenarServicio()
    End Sub

    ''' <summary>
    ''' Order matters: RellenarRenting also clears the channel list, so RellenarCanales must run
    ''' after it to refill channels.
    ''' </summary>
    Private Sub CargarCanales()
        RellenarRenting()
        RellenarCanales()
        RellenarTipoMatricula()
        RellenarActividad()
        RellenarServicio()
    End Sub

    ''' <summary>
    ''' Lists the distinct renting values for the current product, with every item left unselected.
    ''' </summary>
    Public Sub RellenarRenting()
        Dev_LstRenting.Items.Clear()
        Dev_LstCanales.Items.Clear()

        Dim xsql = $"SELECT distinct renting FROM administracionOnline.dbo.CANAL_SUBCANAL WHERE product='{Replace(UserInfo.Product, "'", "''")}' order by renting"
        Dim ds As New DataSet
        ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_LstRenting.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If

        For i = 0 To Dev_LstRenting.ItemCount - 1
            Dev_LstRenting.SetSelected(i, False)
        Next
    End Sub


    ''' <summary>
    ''' Subchannels are cleared first because they depend on channel selections that are about to be
    ''' replaced.
    ''' </summary>
    Public Sub RellenarCanales()
        Dev_LstSubCanales.Items.Clear()
        Dev_LstCanales.Items.Clear()
        Dim xsql = $"SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL where product='{Replace(UserInfo.Product, "'", "''")}' order by canal"
        Dim ds As New DataSet
        ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_LstCanales.Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If
        Funciones.seleccionarCanalesUsuario(Dev_LstCanales)

        'Deseleccionamos todos los canales por defecto
        For i = 0 To Dev_LstCanales.ItemCount - 1
            Dev_LstCanales.SetSelected(i, False)
        Next
    End Sub


    ''' <summary>
    ''' Fills Dev_LstTipoMatricula in one of two ways, depending on the product. Both ways end with
    ''' every item unselected.
    ''' </summary>
    Public Sub RellenarTipoMatricula()

        Dim xsql As String
        Dim ds As DataSet

        If UserInfo.Product <> "galvaliaVO" Then
            Dev_LstTipoMatricula.Items.Clear()

            ' Other products: items are "ID | TIPO" from the product's 'CLAVE' entries, ordered by
            ' ID.
            xsql = $"SELECT ID, TIPO FROM administraciononline.dbo.claves where producto='{Replace(UserInfo.Product, "'", "''")}' and clave='CLAVE' ORDER BY ID"
            ds = New DataSet
            ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstTipoMatricula.Items.Add(String.Format("{0} | {1}", ds.Tables("Table").Rows(i).Item(0), ds.Tables("Table").Rows(i).Item(1)))
                Next
            End If

            Funciones.seleccionarTipoMatriculaUsuario(Dev_LstTipoMatricula)

        ElseIf UserInfo.Product = "galvaliaVO" Then
            Dev_LstTipoMatricula.BeginUpdate()
            Dim meses = ""
            Dev_LstTipoMatricula.Items.Clear()

            ' galvaliaVO: the list holds age-in-months entries from edadusado, converted to int so
            ' they order numerically.
            xsql = "select convert(int,idmes) as idmes,meses from edadusado order by 1"
            ds = New DataSet
            ds = WebDs.MyReader(xsql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    ' Months are padded to three digits so the text keeps numeric order: 5 becomes
                    ' "005", 12 becomes "012", and 120 stays "120".
                    If ds.Tables("Table").Rows(i).Item(0) < 10 Then
                        meses = "00" & ds.Tables("Table").Rows(i).Item(0).ToString
                    ElseIf ds.Tables("Table").Rows(i).Item(0) < 100 Then
                        meses = "0" & ds.Tables("Table").Rows(i).Item(0).ToString
                    Else
                        meses = ds.Tables("Table").Rows(i).Item(0).ToString
                    End If
                    Dev_LstTipoMatricula.Items.Add(String.Format("{0} | {1}", meses, ds.Tables("Table").Rows(i).Item(1)))
                Next
            End If
            Dev_LstTipoMatricula.EndUpdate()
        End If

        ' Applies to both branches, after any per-user selection made above.
        For i = 0 To Dev_LstTipoMatricula.ItemCount - 1
            Dev_LstTipoMatricula.SetSelected(i, False)
        Next

    End Sub

#End Region

End Class
