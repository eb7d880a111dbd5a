Imports ZENVORIO.Declaraciones
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports System.Data.SqlClient
Imports System
Imports System.Data

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    '-----------------------------------------------------------------------------------------------
    '--------------------------------------------------------------COMBOS
    Private Sub grpPtosVentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpPtosVenta.Click
        ' Event handlers for a cascade of territory lists and for the form's toolbar buttons.
        ' Choosing points of sale refills provinces, choosing provinces loads municipalities, and
        ' choosing municipalities loads postal codes, each through a SQL query run by
        ' WebDs.MyReader. KeyUp handlers reuse the MouseUp handlers, so keyboard and mouse
        ' selection take the same path. Clicking a group header deselects its list and empties
        ' every list below it. Most handlers clear the shared ultimaConsulta, which BarBtnInf
        ' reads to choose its message.
        DeseleccionarCombo(Dev_LstPtosVenta)
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub
    ''' <summary>
    ''' Passes the list itself as sender and Nothing as the event arguments; the MouseUp handler
    ''' reads only sender, which is late-bound.
    ''' </summary>
    Private Sub Dev_LstPtosVenta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstPtosVenta.KeyUp
        Dev_LstPtosVenta_MouseUp(Me.Dev_LstPtosVenta, Nothing)
    End Sub
    Private Sub Dev_LstPtosVenta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstPtosVenta.MouseUp
        ' While cargando is True, the downstream lists are left untouched.
        If cargando = True Then Exit Sub

        ' Blanking ultimaConsulta makes BarBtnInf show the "Última selección" text instead of a
        ' stale query.
        ultimaConsulta = ""

        ' There is no SelectedIndex check here, so clearing every point of sale still empties the
        ' lists below before provinces are refilled.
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

    Private Sub GrpProvincia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpProvincia.Click
        DeseleccionarCombo(Dev_LstProvincia)
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub
    Private Sub Dev_LstProvincia_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstProvincia.KeyUp
        Dev_LstProvincia_MouseUp(Me.Dev_LstProvincia, Nothing)
    End Sub

    Private Sub Dev_LstProvincia_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstProvincia.MouseUp
        ' An empty provincia selection leaves the lists below as they are, before cargando is even
        ' checked.
        If sender.SelectedIndex = -1 Then Exit Sub
        ultimaConsulta = ""
        Application.DoEvents()
        sender.Refresh()
        If cargando = True Then Exit Sub
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' Runs before the query text is built from VarTerritorio values.
            ComprobarSelectores()
            Dev_txtFiltro.Text = ""
            ' The filter box is enabled only once a provincia is chosen; every header click above
            ' disables it again.
            Dev_txtFiltro.Enabled = True
            Dim Consulta As String
            ' For idRed "0", and for any other idRed with an empty Var_Zona, the same
            ' provincia-only query is built; only a zone list adds the join on red_redes_7.
            If UserInfo.idRed = "0" Then
                ' Var_Provincia is pasted into IN( ) as it stands, so it must already be SQL list
                ' text such as 28,08. User fields have single quotes doubled, e.g. O'Neil becomes
                ' O''Neil.
                Consulta = "select nmuni from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in(" & VarTerritorio.Var_Provincia & ") " & _
                " and tipo <> 'B' " & _
                " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and " & _
                " PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and " & _
                " Product='" & UserInfo.Product.Replace("'", "''") & "' and " & _
                " BbDd='" & UserInfo.DataBase.Replace("'", "''") & "'"
                Consulta &= "group by nmuni order by nmuni"
            Else
                If VarTerritorio.Var_Zona = "" Then
                    Consulta = "select nmuni from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in(" & VarTerritorio.Var_Provincia & ") " & _
                    " and tipo <> 'B' " & _
                    " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and " & _
                    " PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and " & _
                    " Product='" & UserInfo.Product.Replace("'", "''") & "' and " & _
                    " BbDd='" & UserInfo.DataBase.Replace("'", "''") & "'"
                    Consulta &= "group by nmuni order by nmuni"

                Else
                    ' The inner query collects the municipalities allowed for the user in the
                    ' chosen provinces. The outer join then keeps only those present in
                    ' red_redes_7 for this ID_RED and the listed zones.
                    Consulta = "select t.nmuni from red_redes_7 red,(select nmuni from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in(" & VarTerritorio.Var_Provincia & ") " & _
                    " and tipo <> 'B' " & _
                    " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and " & _
                    " PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and " & _
                    " Product='" & UserInfo.Product.Replace("'", "''") & "' and " & _
                    " BbDd='" & UserInfo.DataBase.Replace("'", "''") & "' group by nmuni ) t" & _
                    " where red.NMUNI=t.nmuni and red.ID_RED=" & UserInfo.idRed & " and red.IDZONA in (" & VarTerritorio.Var_Zona & ") "

                    ' The concession filter is added only when Var_Concesion is non-empty;
                    ' otherwise all concessions of the zones count.
                    If VarTerritorio.Var_Concesion <> "" Then Consulta &= " and red.IDCONCESION in (" & VarTerritorio.Var_Concesion & ") "

                    Consulta &= " group by t.nmuni order by t.nmuni"

                End If
            End If

            Dim ds As New DataSet
            ' Results are read from the table named "Table" in the returned DataSet; column 0
            ' holds nmuni.
            ds = WebDs.MyReader(Consulta, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

            ' BeginUpdate/EndUpdate wrap the refill so the list redraws once rather than per added
            ' item.
            Dev_LstMunicipio.BeginUpdate()
            Dev_LstMunicipio.Items.Clear()
            ' Postal codes belong to the old municipality selection, so they are cleared along
            ' with the municipalities.
            Dev_LstCP.Items.Clear()


            If ds.Tables("Table").Rows.Count > 0 Then
                For NumReg = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstMunicipio.Items.Add(ds.Tables("Table").Rows(NumReg).Item(0).ToString)
                Next
            End If
            Dev_LstMunicipio.EndUpdate()
            ' Called after the refill, so the newly loaded municipalities are processed by
            ' DesmarcarLista.
            DesmarcarLista(Dev_LstMunicipio)

        Catch ex As Exception
            ' Any failure while querying or filling is reported here, and execution continues to
            ' reset the cursor.
            DevExpress.XtraEditors.XtraMessageBox.Show("Error rellenando combos: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

        ' Placed after the Try block, so the wait cursor is reset on both success and error.
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub GrpMunicipio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpMunicipio.Click
        DeseleccionarCombo(Dev_LstMunicipio)
        Dev_LstCP.Items.Clear()
    End Sub
    Private Sub Dev_LstMunicipio_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMunicipio.KeyUp
        Dev_LstMunicipio_MouseUp(Me.Dev_LstMunicipio, Nothing)
    End Sub
    Private Sub Dev_LstMunicipio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMunicipio.MouseUp
        If sender.SelectedIndex = -1 Then Exit Sub
        ultimaConsulta = ""
        Application.DoEvents()
        sender.Refresh()
        If cargando = True Then Exit Sub
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ComprobarSelectores()
            ' RIGHT('00000'+cast(cp_terr AS varchar),5) pads codes to five digits. For example,
            ' 8001 becomes '000008001' and then '08001'. Var_Municipio is inserted raw into IN( ),
            ' like Var_Provincia.
            Dim Consulta As String = "select RIGHT('00000'+cast(cp_terr AS varchar),5) as CPOST from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p " & _
            " where t.idprov=p.idprov and p.idprov in(" & VarTerritorio.Var_Provincia & ") " & _
            " and nmuni in(" & VarTerritorio.Var_Municipio & ") " & _
            " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and " & _
            " PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and " & _
            " Product='" & UserInfo.Product.Replace("'", "''") & "' and " & _
            " BbDd='" & UserInfo.DataBase.Replace("'", "''") & "'"
            ' Grouping on cp_terr returns each postal code once, ordered by its numeric value.
            Consulta &= "group by cp_terr order by cp_terr"


            Dev_LstCP.BeginUpdate()
            ' The inner Finally guarantees EndUpdate pairs with BeginUpdate even when the query
            ' throws; the outer Catch then shows the error.
            Try
            Dev_LstCP.Items.Clear()
            Dim ds As New DataSet
            ds = WebDs.MyReader(Consulta, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For NumReg = 0 To ds.Tables("Table").Rows.Count - 1
                    Dev_LstCP.Items.Add(ds.Tables("Table").Rows(NumReg).Item(0).ToString)
                Next
            End If
            Finally
                Dev_LstCP.EndUpdate()
            End Try
            DesmarcarLista(Dev_LstCP)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error rellenando combos: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub GrpCP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpCP.Click
        ' Pending messages are processed and the header repainted before the postal-code list is
        ' deselected.
        Application.DoEvents()
        sender.Refresh()
        DeseleccionarCombo(Dev_LstCP)

    End Sub

    '-------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------BARRAS
    Private Sub BarBtnLimpiar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnLimpiar.ItemClick
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The wait cursor is shown for the duration of LimpiarVentana and restored afterwards.
        Call LimpiarVentana(False, False, True, False, 0, 0)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Toggles the look of the six product group boxes to mark whether product totals are active.
    ''' </summary>
    Public Sub BarTotalProducto_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTotalProducto.ItemClick
        'Totales de producto
        ultimaConsulta = ""
        ' Dim colores(2) gives three elements, 0 to 2; only 0 and 1 are read below.
        Dim colores(2) As Color
        colores(0) = Color.FromArgb(72, 125, 187)  'AZUL : COLOR FILTRO DE VENTA-PRODUCTO
        colores(1) = Color.White  'BLANCO : COLOR FORMULARIOS COMPLETOS
        colores(2) = Color.Red ' ROJO: NO SE USA POR AHORA
        ' When checked, the boxes get blue text on white; when unchecked, white text on blue. The
        ' glyph switches to the matching resource.
        If BarTotalProducto.Checked = True Then
            GrpMarca.ForeColor = colores(0)
            GrpModelo.ForeColor = colores(0)
            GrpVersion.ForeColor = colores(0)
            GrpMercado.ForeColor = colores(0)
            GrpSegmento.ForeColor = colores(0)
            GrpSubSegmento.ForeColor = colores(0)
            GrpMarca.BackColor = colores(1)
            GrpModelo.BackColor = colores(1)
            GrpVersion.BackColor = colores(1)
            GrpMercado.BackColor = colores(1)
            GrpSegmento.BackColor = colores(1)
            GrpSubSegmento.BackColor = colores(1)
            BarTotalProducto.Glyph = My.Resources.Total_Prod_actv
        Else
            GrpMarca.ForeColor = colores(1)
            GrpModelo.ForeColor = colores(1)
            GrpVersion.ForeColor = colores(1)
            GrpMercado.ForeColor = colores(1)
            GrpSegmento.ForeColor = colores(1)
            GrpSubSegmento.ForeColor = colores(1)
            GrpMarca.BackColor = colores(0)
            GrpModelo.BackColor = colores(0)
            GrpVersion.BackColor = colores(0)
            GrpMercado.BackColor = colores(0)
            GrpSegmento.BackColor = colores(0)
            GrpSubSegmento.BackColor = colores(0)
            BarTotalProducto.Glyph = My.Resources.Total_Prod
        End If
    End Sub

    ''' <summary>
    ''' Same colour swap as BarTotalProducto, applied to the five territory group boxes.
    ''' </summary>
    Public Sub BarTotalTerritorio_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarTotalTerritorio.ItemClick
        ultimaConsulta = ""
        'Totales de territorio
        Dim colores(2) As Color
        colores(0) = Color.FromArgb(72, 125, 187) 'AZUL : COLOR FILTRO TERRITORIO
        colores(1) = Color.White  'BLANCO : COLOR FORMULARIOS COMPLETOS
        colores(2) = Color.Red ' ROJO: NO SE USA POR AHORA
        If BarTotalTerritorio.Checked = True Then
            GrpZonas.ForeColor = colores(0)
            GrpConcesiones.ForeColor = colores(0)
            GrpProvincia.ForeColor = colores(0)
            GrpMunicipio.ForeColor = colores(0)
            GrpCP.ForeColor = colores(0)
            GrpZonas.BackColor = colores(1)
            GrpConcesiones.BackColor = colores(1)
            GrpProvincia.BackColor = colores(1)
            GrpMunicipio.BackColor = colores(1)
            GrpCP.BackColor = colores(1)
            BarTotalTerritorio.Glyph = My.Resources.Total_Terr_actv
        Else
            GrpZonas.ForeColor = colores(1)
            GrpConcesiones.ForeColor = colores(1)
            GrpProvincia.ForeColor = colores(1)
            GrpMunicipio.ForeColor = colores(1)
            GrpCP.ForeColor = colores(1)
            GrpZonas.BackColor = colores(0)
            GrpConcesiones.BackColor = colores(0)
            GrpProvincia.BackColor = colores(0)
            GrpMunicipio.BackColor = colores(0)
            GrpCP.BackColor = colores(0)
            BarTotalTerritorio.Glyph = My.Resources.Total_Terr
        End If
    End Sub

    Private Sub BarBtnInf_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnInf.ItemClick
        ' With a query stored, the query text and its filters are shown. Otherwise only the
        ' filters are shown, under a "Última selección" label.
        If ultimaConsulta <> "" Then

            MsgBox(ultimaConsulta & " " & vbNewLine & filtrosUltimaConsulta, MsgBoxStyle.Information, "Ultima consulta")
        Else
            MsgBox("Última selección: " & vbNewLine & filtrosUltimaConsulta, MsgBoxStyle.Information, "Ultima consulta")
        End If
    End Sub
    ''' <summary>
    ''' Shows the default instance modally, then disposes it. The next reference to frmTramosComp
    ''' gets a fresh instance.
    ''' </summary>
    Private Sub BarBtnTramos_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnTramos.ItemClick
        frmTramosComp.ShowDialog()
        frmTramosComp.Dispose()
    End Sub
    ''' <summary>
    ''' Builds a new popup on every click, so the menu always reflects the saved queries stored for
    ''' this user, password, product and database.
    ''' </summary>
    Private Sub BarMenuConsultas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMenuConsultas.ItemClick
        Dim New_PopupMenu As New DevExpress.XtraBars.PopupMenu
        With New_PopupMenu
            .Manager = Me.BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .ShowCaption = True
        End With

        ' DISTINCT with order by 1,2 sorts rows by CARPETA, then NOMBRE. The loop below relies on
        ' this order to create each folder submenu once.
        Dim SqlConsultas As String = "SELECT distinct CARPETA,NOMBRE from administracionOnline.dbo.usrconsultasOnlineNew WHERE IDUSER='" & UserInfo.IdUser.Replace("'", "''") & "' and PASSUSER='" & UserInfo.PassUser.Replace("'", "''") & "' and Product='" & UserInfo.Product.Replace("'", "''") & "' and BbDd='" & UserInfo.DataBase.Replace("'", "''") & "' order by 1,2"
        Dim dsConsultas As New DataSet
        dsConsultas = WebDs.MyReader(SqlConsultas, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        Dim ultCarpeta As String = ""
        ' Placeholder only. It is replaced by the first folder submenu as soon as the first row's
        ' CARPETA differs from the empty ultCarpeta.
        Dim SubMenu As New DevExpress.XtraBars.BarSubItem
        New_PopupMenu.ItemLinks.Clear()

        ' The fixed "Crear" entry is always added first, even when the user has no saved queries.
        Dim BarBtnOpcion As New DevExpress.XtraBars.BarButtonItem
        BarBtnOpcion.Tag = "Crear"
        BarBtnOpcion.Caption = "Crear/Borrar consultas ..."
        BarBtnOpcion.Name = "Crear"
        BarBtnOpcion.Glyph = My.Resources.Library_Folder
        New_PopupMenu.AddItem(BarBtnOpcion)

        For NumReg As Integer = 0 To dsConsultas.Tables("Table").Rows.Count - 1
            ' A new submenu starts only when CARPETA changes. For example, rows
            ' (A,q1),(A,q2),(B,q3) give submenu A with q1 and q2, and submenu B with q3.
            If ultCarpeta <> dsConsultas.Tables("Table").Rows(NumReg).Item("CARPETA") Then
                SubMenu = CargarSubMenu(New_PopupMenu, CStr(dsConsultas.Tables("Table").Rows(NumReg).Item("CARPETA")), CStr(dsConsultas.Tables("Table").Rows(NumReg).Item("CARPETA")), "Carpeta")
                ultCarpeta = dsConsultas.Tables("Table").Rows(NumReg).Item("CARPETA")
            End If

            ' Each query button carries its NOMBRE in both Tag and Caption. All query buttons
            ' share the Name "Consulta", which sets them apart from "Crear" and the "Carpeta"
            ' submenus.
            Dim BarBtnOpcion2 As New DevExpress.XtraBars.BarButtonItem
            BarBtnOpcion2.Tag = dsConsultas.Tables("Table").Rows(NumReg).Item("NOMBRE")
            BarBtnOpcion2.Caption = CStr(dsConsultas.Tables("Table").Rows(NumReg).Item("NOMBRE"))
            BarBtnOpcion2.Name = "Consulta"
            BarBtnOpcion2.Glyph = My.Resources.mime_aplicacion_maleza_x_icono_8769_16
            SubMenu.AddItem(BarBtnOpcion2)
        Next
        ' The popup opens at the current mouse position rather than under the toolbar item.
        New_PopupMenu.ShowPopup(Windows.Forms.Cursor.Position)
    End Sub
    ''' <summary>
    ''' Same show-then-dispose pattern as BarBtnTramos, so each call works on a fresh default
    ''' instance of frmExportacionConsultas.
    ''' </summary>
    Private Sub BarBtnCadena_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        frmExportacionConsultas.ShowDialog()
        frmExportacionConsultas.Dispose()
    End Sub


End Class
