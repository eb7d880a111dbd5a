Imports DevExpress
Imports DevExpress.Charts
Imports DevExpress.Skins
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSplashScreen
Imports PELRAVEL_Base

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits XtraForm

    ''' <summary>
    ''' Saves the point-of-sale editor without a map. It validates the input, resolves the
    ''' area-manager, zone and concession IDs, checks that they are whole numbers, and inserts or
    ''' updates the puntosventa_7 row. It then saves extra fields, records the modification time,
    ''' may copy coordinates from the territory table, and resets the maintenance screen. Here the
    ''' IDs and postal code go into SQL unquoted, which is why EsEntero guards them.
    ''' </summary>
    Private Sub btnMantPVGuardarSinMapa_Click(sender As Object, e As System.EventArgs) Handles btnMantPVGuardarSinMapa.Click

        If txtMantPVN.Text = "" Or txtMantPVNombre.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' EsEntero accepts only an optionally signed whole number: "12" passes, while "12.5" or
        ' "12a" fail.
        If EsEntero(txtMantPVN.Text) = False Then
            XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If


        ' Only the exact text "9999" is refused with the reserved message; pvEditar2_ItemClick
        ' likewise refuses to edit ID 9999.
        If txtMantPVN.Text = "9999" Then
            XtraMessageBox.Show("El ID 9999 está reservado para el territorio sin asignar, elija otro ID.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If


        ' The message uses the fourth network level name from UserInfo.nivelesRed.
        If txtMantPVCod.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar el código del " & UserInfo.nivelesRed.Nivel4 & "a", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Province, municipality and postal code are all required, and the coordinate lookup below
        ' matches on all three.
        If cmbMantPVProvincia.Text Is Nothing OrElse cmbMantPVProvincia.Text = "" Then
            XtraMessageBox.Show("Debe elegir una provincia", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        If cmbMantPVLocalidad.Text Is Nothing OrElse cmbMantPVLocalidad.Text = "" Then
            XtraMessageBox.Show("Debe elegir un municipio", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        If cmbMantPVCP.Text Is Nothing OrElse cmbMantPVCP.Text = "" Then
            XtraMessageBox.Show("Debe elegir un código postal", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ' ds is assigned only in the insert branch, for the duplicate check.
        Dim ds As DataSet

        Dim idArmaSel = ""
        ' The area manager comes from the concession editor's box when CargarConcesion has
        ' disabled it; otherwise it is taken from the selected area-manager item, split at " | ".
        If txtMantConcesAM.Enabled = False Then
            idArmaSel = txtMantConcesAM.Text
        Else
            idArmaSel = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        End If

        Dim idZonaSel = ""
        ' Zone and concession follow the same rule with this editor's own boxes. A disabled box
        ' means its text is used; otherwise the selected list item is parsed, which throws if
        ' nothing is selected or the item lacks " | ".
        If txtMantPVZona.Enabled = False Then
            idZonaSel = txtMantPVZona.Text
        Else
            idZonaSel = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
        End If

        Dim idConSel = ""
        If txtMantPVConcesN.Enabled = False Then
            idConSel = txtMantPVConcesN.Text
        Else
            idConSel = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
        End If

        If accionGrupo = constAccionInsertar Then

            ' All three IDs are written unquoted into the duplicate check and the INSERT, so each
            ' must parse as a whole number. The single message covers all three.
            If EsEntero(idArmaSel) = False OrElse EsEntero(idZonaSel) = False OrElse EsEntero(idConSel) = False Then
                XtraMessageBox.Show("Zona tiene que ser un número", "Simmix", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ds = New DataSet
            ' A row with the same area manager, zone, concession and point-of-sale number for this
            ' user blocks the insert.
            ds = WebDs.MyReader("select * from puntosventa_7 where idarma=" & idArmaSel.Trim & " AND IdZona=" & idZonaSel.Trim & " and IdConcesion=" & idConSel.Trim & " AND IDPV=" & txtMantPVN.Text.Trim & " AND IDUNICO='" & UserInfo.IdUnico.Trim & "'", True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                XtraMessageBox.Show("Ya existe el Nº:" & txtMantPVN.Text.Trim & " en la zona: " & idZonaSel.Trim & " y concesion:" & idConSel.Trim & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
            ' Text fields have their single quotes doubled. The numeric keys, already checked by
            ' EsEntero, are concatenated without quotes.
            WebDs.MyReader("INSERT INTO puntosventa_7 (IDUNICO,EMPRESA,IDPV,NOMBRE,IDZONA,IDCONCESION,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,CODPV,IDARMA) " &
                        "VALUES ('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantPVN.Text.Trim & ",'" & txtMantPVNombre.Text.Replace("'", "''").Trim & "'," & idZonaSel.Trim & "," & idConSel.Trim & ",'" & _
                        txtMantPVDireccion.Text.Replace("'", "''").Trim & "','" & cmbMantPVLocalidad.Text.Replace("'", "''").Trim & "','" & cmbMantPVCP.Text.Replace("'", "''").Trim & "','" & cmbMantPVProvincia.Text.Replace("'", "''").Trim & "','" & _
                        txtMantPVTel.Text.Replace("'", "''").Trim & "','" & txtMantPVFax.Text.Replace("'", "''").Trim & "','" & txtMantPVMail.Text.Replace("'", "''").Trim & "','" & txtMantPVContacto.Text.Replace("'", "''").Trim & "','" & txtMantPVCod.Text.Replace("'", "''").Trim & "'," & idArmaSel.Trim & ") " _
                        , False, "YOUR_PASSWORD", "Table", UserInfo.DataBase)

            ' Form-level fields record the keys of the saved point of sale; IdPv is the trimmed
            ' new number.
            IdArma = idArmaSel.Trim
            IdZona = idZonaSel.Trim
            IdCon = idConSel.Trim
            IdPv = txtMantPVN.Text.Trim

            ' Extra fields from the GC_PV group are saved under the full key, including the new
            ' point-of-sale number.
            GrabarCamposAdicionales(constPUNTOVENTA, GC_PV, UserInfo.Red, UserInfo.IdUnico, idArmaSel, idZonaSel, idConSel, IdPv)

        End If

        If accionGrupo = constAccionEditar Then
            ' The old number comes from the selected point-of-sale item, so "3 | Sur" gives "3".
            ' pvEditar2_ItemClick disables the lists while editing, so this is still the item that
            ' was loaded.
            Dim idPVAnt As String = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 1)
            Dim nomPvAnt As String = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") + 2, Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Length - InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 2)

            ' IDZONA is set from txtMantPVZona and the old keys are matched unquoted, so every
            ' value used here must be a whole number.
            If EsEntero(txtMantPVZona.Text) = False OrElse EsEntero(idPVAnt) = False OrElse EsEntero(idConSel) = False OrElse EsEntero(idZonaSel) = False OrElse EsEntero(idArmaSel) = False Then
                XtraMessageBox.Show("Zona tiene que ser un número", "Simmix", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            ' WHERE matches the old number while SET IDPV writes the new one, so typing a
            ' different number renumbers the row. IDZONA takes the editor's zone box value, while
            ' the match uses the resolved zone.
            WebDs.MyReader("UPDATE puntosventa_7 SET IDPV=" & txtMantPVN.Text.Trim & ",NOMBRE='" & txtMantPVNombre.Text.Replace("'", "''").Trim & "',DIRECCION='" & txtMantPVDireccion.Text.Replace("'", "''").Trim & "',MUNICIPIO='" & _
                           cmbMantPVLocalidad.Text.ToString.Replace("'", "''").Trim & "',CP='" & cmbMantPVCP.Text.Replace("'", "''").Trim & "',PROVINCIA='" & cmbMantPVProvincia.Text.ToString.Replace("'", "''").Trim & "',TLFNO='" & txtMantPVTel.Text.Replace("'", "''").Trim & "',FAX='" & txtMantPVFax.Text.Replace("'", "''").Trim & "',EMAIL='" & _
                           txtMantPVMail.Text.Replace("'", "''").Trim & "',CONTACTO='" & txtMantPVContacto.Text.Replace("'", "''").Trim & "',IDZONA=" & txtMantPVZona.Text.Trim & ",CODPV='" & txtMantPVCod.Text.Replace("'", "''").Trim & "' WHERE IDPV=" & idPVAnt.Trim & " AND IDCONCESION=" & _
                           idConSel.Trim & " AND IDZONA=" & idZonaSel.Trim & " AND IDUNICO='" & UserInfo.IdUnico.Trim & "' AND IDARMA=" & idArmaSel.Trim, False, "YOUR_PASSWORD", "Table", UserInfo.DataBase)

            IdArma = idArmaSel.Trim
            IdZona = idZonaSel.Trim
            IdCon = idConSel.Trim
            IdPv = txtMantPVN.Text.Trim

            ' Extra fields are saved under the new number, the same way as after an insert.
            GrabarCamposAdicionales(constPUNTOVENTA, GC_PV, UserInfo.Red, UserInfo.IdUnico, idArmaSel, idZonaSel, idConSel, IdPv)
        End If

        ' The label at the end shows this client time, not the server's getdate().
        Dim fecha As Date = Now
        ' Marks this user's maintenance record as modified after either branch.
        PELRAVEL_Base.WebDs.MyReader("Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, "YOUR_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

        ' These are set again after both branches, so they also hold values when accionGrupo is
        ' neither action.
        IdZona = idZonaSel.Trim
        IdCon = idConSel.Trim
        nomPv = Me.txtMantPVNombre.Text.Trim
        dirPV = Me.txtMantPVDireccion.Text.Trim

        ' Coordinates are copied only when mapasMappoint is False and the postal code is a whole
        ' number, because CPOST is compared without quotes.
        If Declaraciones.UserInfo.mapasMappoint = False AndAlso EsEntero(cmbMantPVCP.Text.Trim) Then
            Dim SQ As String
            SQ = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where  PROVINCIA='" & Replace(Me.cmbMantPVProvincia.Text.Trim, "'", "''") & "' AND  NMUNI='" & _
                       Replace(cmbMantPVLocalidad.Text.Trim, "'", "''") & "' AND  CPOST=" & cmbMantPVCP.Text.Trim
            Dim ds2 As New DataSet
            ds2 = WebDs.MyReader(SQ, True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)

            If ds2.Tables("Table").Rows.Count > 0 Then  'actualiza los datos de pv con lo q tiene el territorio
                ' Column 1 is longitude and column 0 is latitude, with commas turned into dots
                ' ("1,5" becomes 1.5). The row is found through the keys saved above, so it uses
                ' the new point-of-sale number.
                SQ = "UPDATE puntosventa_7 SET LONGITUD=" & Replace(ds2.Tables("Table").Rows(0).Item(1), ",", ".") & ",LATITUD='" & Replace(ds2.Tables("Table").Rows(0).Item(0), ",", ".") & "' WHERE IDPV='" & IdPv.Trim & "' AND IDCONCESION='" & IdCon.Trim & "' " & _
                                    "AND IDZONA='" & idZonaSel.Trim & "' AND IDUNICO='" & UserInfo.IdUnico.Trim & "' AND IDARMA='" & idArmaSel.Trim & "' "
            End If
            WebDs.MyReader(SQ, False, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
        End If
        Focus()

        ' Rebuilds the maintenance screen the same way the concession save does.
        OcultarGruposMantenimiento()

        RellenarAreasManager()
        RellenarRegiones()
        RellenarProvinciasAsignacion()
        Dev_lstMantProvincias.Items.Clear()

        GCMantProvincias.Text = ""

        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        txtAsigFiltro.Text = ""


        HabilitarControles(constTabMANTENIMIENTO, True)


        ' Both grids are bound to one empty DataSet with columns cleared, so no data from before
        ' the save remains shown.
        Dim DS_Grid As New DataSet
        grdMantenimiento.DataSource = DS_Grid
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "

        grdAsignacion.DataSource = DS_Grid
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "


        ' Re-enables the zone and concession boxes, so the next save parses the list selections
        ' again.
        txtMantPVZona.Enabled = True
        txtMantPVConcesN.Enabled = True

        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True

        lblDatoLastMod.Text = fecha.ToShortDateString & " " & fecha.ToShortTimeString

        Cursor.Current = Cursors.Default


    End Sub

    ''' <summary>
    ''' Parses the trimmed text as a signed 64-bit integer using the invariant culture, allowing
    ''' only a leading sign. So "-3" and " 42 " pass, while "4.0", "1,000", "" and values beyond the
    ''' Long range fail. Nothing returns False before Trim is reached.
    ''' </summary>
    Private Shared Function EsEntero(texto As String) As Boolean
        Dim valor As Long
        If texto Is Nothing Then Return False
        Return Long.TryParse(texto.Trim, System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture, valor)
    End Function

    ''' <summary>
    ''' Stores the merge-rows flag, then refreshes whichever of the two tabs is open. On any other
    ''' tab, only the flag changes.
    ''' </summary>
    Private Sub chkUnirFilas_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnirFilas.CheckedChanged
        Cursor.Current = Cursors.WaitCursor
        mostrarMezclados = chkUnirFilas.Checked
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_Mantenimiento"
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                ComprobarSeleccionAsignacion()
                RellenarGridAsignacion(True)
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Uses the same pattern for the show-IDs flag: store it, then refresh the open maintenance or
    ''' assignment tab.
    ''' </summary>
    Private Sub chkMostrarID_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarID.CheckedChanged
        Cursor.Current = Cursors.WaitCursor
        mostrarIds = chkMostrarID.Checked
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_Mantenimiento"
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                ComprobarSeleccionAsignacion()
                RellenarGridAsignacion(True)
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns True unless some zone/concession pair, ignoring concession '999', has more than one
    ''' distinct point of sale for this user. For example, zone 2 and concession 5 with points of
    ''' sale 5 and 6 give a count of 2; HAVING keeps that row and the function returns False.
    ''' </summary>
    Private Function comprobarSiPuedeDeshabilitarPV() As Boolean
        Dim pulsableIgnorar As Boolean = True
        Dim sSql As String
        Dim dsAux As New DataSet
        sSql = "select a.IDZONA,a.IDCONCESION,count(b.IDPV) as NUMPV from (select distinct IDZONA,IDCONCESION from concesion_7 " &
                "where IDUNICO='" & UserInfo.IdUnico.Trim & "' and IDCONCESION<>'999' ) a,(select " &
                "distinct IDZONA,IDCONCESION,IDPV from puntosventa_7 where " &
                "IDUNICO='" & UserInfo.IdUnico.Trim & "' " &
                "and IDCONCESION<>'999' ) b where a.IDZONA=b.IDZONA and " &
                "a.IDCONCESION=b.IDCONCESION group by a.IDZONA,a.IDCONCESION having(" &
                "count(b.IDPV) > 1)"
        dsAux = New DataSet
        dsAux = WebDs.MyReader(sSql, True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
        If dsAux.Tables("Table").Rows.Count > 0 Then
            pulsableIgnorar = False
        End If
        Return pulsableIgnorar
    End Function

    ''' <summary>
    ''' The assignment tab is refreshed by calling the municipality list's MouseUp handler with
    ''' Nothing as sender and arguments, so that handler must not use them.
    ''' </summary>
    Private Sub BarCheckPVSplit_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckPVSplit.CheckedChanged

        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_Mantenimiento"
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                Dev_lstAsigMunicipios_MouseUp(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Opens frmPtes2 only while FormsOpen.ConcesionesPtes is False. It is placed at this form's
    ''' top-left corner, given the same height, and owned by this form.
    ''' </summary>
    Private Sub navMostrar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navMostrar.ElementClick
        If Not Declaraciones.FormsOpen.ConcesionesPtes Then
            frmPtes2.StartPosition = FormStartPosition.Manual
            frmPtes2.Location = New Point(Me.Location.X, Me.Location.Y)
            frmPtes2.Height = Me.Height
            frmPtes2.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Both disposal and closing clear FormsOpen.Red, the flag that Load sets to True.
    ''' </summary>
    Private Sub frmRed5_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Declaraciones.FormsOpen.Red = False
    End Sub

    Private Sub frmRed5_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Declaraciones.FormsOpen.Red = False
        ' Disposes the map selection form, clears and disposes this form's controls, then asks
        ' PELRAVEL_Base.MemoriaHelper to run a collection.
        FrmMapaSeleccion1.Dispose()
        Me.Controls.Clear()
        Me.Dispose()
        Me.Close()
        Call PELRAVEL_Base.MemoriaHelper.ejecutaGC(True)
    End Sub

    ''' <summary>
    ''' DoEvents lets pending messages run first. A failure to enable skins, or to apply the theme
    ''' and create folders, shows a message but does not stop loading.
    ''' </summary>
    Private Sub frmRed5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Application.DoEvents()
        Try
            Call SkinManager.EnableFormSkins()
        Catch ex As Exception
            XtraMessageBox.Show("Error activando la aplicación." & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
        Try
            DefaultLookAndFeel1.LookAndFeel.SetSkinStyle(UserInfo.Tema)
            ' The working folder sits under the startup path and is per product; its temp
            ' subfolder is created when missing.
            Path = Application.StartupPath + "\PELRAVEL\SIMMIX\" & UserInfo.Product & "\"
            PathTemp = Path + "temp\"
            If Not My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                My.Computer.FileSystem.CreateDirectory(PathTemp)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al intentar crear los directorios." & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

        FormsOpen.Red = True

        ' When points of sale are enabled, both split tiles start checked.
        If UserInfo.PuntosVenta Then
            pvMostrarsplit2.Tile.Checked = True
            pvMostrarSplitASIG.Tile.Checked = True
        End If

        ' Users without AdminRed get the form closed. Admins load the current network, with the
        ' concession group positioned and then hidden.
        If UserInfo.AdminRed Then
            VisualizarGrupoConcesiones()
            GC_Concesiones.Visible = False
            CargarRedActual()
        Else
            Me.Close()
        End If

        ' Selecting page 2 and then page 0 makes the tab control change page twice. Each change
        ' raises SelectedPageChanged, and thus CambiarPagina, and the form ends on the first page.
        Dev_DockTab.SelectedTabPage = Dev_DockTab.TabPages(2)
        Dev_DockTab.SelectedTabPage = Dev_DockTab.TabPages(0)

        BarMenuPv.Enabled = UserInfo.PuntosVenta

        ' The point-of-sale group shares space with the concession group: the concession group is
        ' 207 high when the point-of-sale group is visible and 395 when it is alone.
        If BarMenuPv.Enabled = True Then
            GCMantConcesiones.Height = 207
            GCMantpv.Visible = True
        Else
            GCMantConcesiones.Height = 395
            GCMantpv.Visible = False
        End If


        ' Tiles, menus and group captions use the configured names of network levels 1 to 4. The
        ' area-manager tile is enabled only for adminAreaManagers.
        tilenavAmanager.TileText = UserInfo.nivelesRed.Nivel1
        tilenavZonas.TileText = UserInfo.nivelesRed.Nivel2
        tilenavConcesiones.TileText = UserInfo.nivelesRed.Nivel3
        tilenavPuntosVenta.TileText = UserInfo.nivelesRed.Nivel4
        tilenavPuntosVentaASIG.TileText = UserInfo.nivelesRed.Nivel4
        tilenavAmanager.Enabled = UserInfo.adminAreaManagers
        BarMenuAMan.Caption = UserInfo.nivelesRed.Nivel1
        BarMenuZonas.Caption = UserInfo.nivelesRed.Nivel2
        BarMenuConcesiones.Caption = UserInfo.nivelesRed.Nivel3
        BarMenuPv.Caption = UserInfo.nivelesRed.Nivel4
        BarMenuPVAsig.Caption = UserInfo.nivelesRed.Nivel4

        GCMantAM.Text = UserInfo.nivelesRed.Nivel1
        GCMantZonas.Text = UserInfo.nivelesRed.Nivel2
        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4
    End Sub

    ''' <summary>
    ''' Cancelling clears the editor, empties the grid, and re-enables the lists that
    ''' pvEditar2_ItemClick disabled. It also empties the zone, concession and point-of-sale lists,
    ''' removes the extra-field controls, hides the group and refreshes the view.
    ''' </summary>
    Private Sub btnMantPVCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnMantPVCancelar.Click
        LimpiarPuntoVenta()
        grdMantenimiento.DataSource = New DataSet
        gvMantenimiento.ViewCaption = " "
        Dev_lstMantZonas.Enabled = True
        Dev_lstMantConcesiones.Enabled = True
        Dev_lstMantPV.Enabled = True
        Dev_lstMantRegiones.Enabled = True
        Dev_lstMantProvincias.Enabled = True
        Dev_lstMantZonas.Items.Clear()
        Dev_lstMantConcesiones.Items.Clear()
        Dev_lstMantPV.Items.Clear()
        BorrarCamposAdicionales(constPUNTOVENTA, GC_PV, UserInfo.Red)
        GC_PV.Visible = False
        grdMantenimiento.Visible = True
        ComprobarSeleccionMantenimiento()
        RefrescarGridMantenimiento()

    End Sub

    Private Sub pvEditar2_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles pvEditar2.ElementClick

        ' Exactly one point of sale must be selected, because the editor and the save both read
        ' SelectedIndex.
        If Dev_lstMantPV.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel4 & " que quiere editar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Exit Sub
        End If
        ' The parsed ID text is compared with the Integer 9999, so the comparison is numeric.
        If Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 1) = 9999 Then
            XtraMessageBox.Show("El " & UserInfo.nivelesRed.Nivel4 & " " & Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString & " no se puede editar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Exit Sub
        End If

        ' The grid is hidden while the editor group is shown at 216, 5 with a size of 352 x 487.
        grdMantenimiento.Visible = False

        GC_PV.Text = "Editar " & UserInfo.nivelesRed.Nivel4 & "..."
        GC_PV.Size = New System.Drawing.Size(352, 487)
        MostrarGrupo(GC_PV, 216, 5)


        GC_PV.Visible = True
        CargarPuntoVenta()
        'Desactivamos los listbox
        Dev_lstMantZonas.Enabled = False
        ' The lists are locked because the save handler reads the selected point-of-sale item as
        ' the old key; btnMantPVCancelar_Click unlocks them.
        Dev_lstMantConcesiones.Enabled = False
        Dev_lstMantPV.Enabled = False
        Dev_lstMantRegiones.Enabled = False
        Dev_lstMantProvincias.Enabled = False

        ' EDITAR makes btnMantPVGuardarSinMapa_Click take its update branch.
        accionGrupo = constAccionEditar

        TileNavPane1.HideDropDownWindow()


    End Sub

    ''' <summary>
    ''' Runs before the page switches, and does nothing while no page is selected yet.
    ''' </summary>
    Private Sub Dev_DockTab_SelectedPageChanging(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Dev_DockTab.SelectedPageChanging

        If Information.IsNothing(Dev_DockTab.SelectedTabPage) Then
            Exit Sub
        End If
        ' And evaluates both sides; the block runs only when moving to the map page with
        ' mapasMappoint on.
        If e.Page.Name = "Dev_Mapa" And UserInfo.mapasMappoint Then

            ' A selection in any maintenance list tells the map form to build its map from the
            ' maintenance data.
            If Dev_lstMantAM.SelectedItems.Count > 0 Or Dev_lstMantZonas.SelectedItems.Count > 0 Or Dev_lstMantConcesiones.SelectedItems.Count > 0 Or Dev_lstMantPV.SelectedItems.Count > 0 Then
                FrmMapaSeleccion1.crearMapaDesdeMantenimiento = True
            End If

            ' The flag is not cleared in this handler, so once set it also applies on later visits
            ' to the map page.
            If FrmMapaSeleccion1.crearMapaDesdeMantenimiento Then
                GrabarGeometria(UserInfo) 'Se graba la geometría mappoint y se regenera el mapa
                FrmMapaSeleccion1.GenerarMapaDesdemantenimiento()
            End If

        End If

    End Sub

    Private Sub Dev_DockTab_SelectedPageChanged1(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Dev_DockTab.SelectedPageChanged
        ' Every completed page change calls CambiarPagina with an empty argument.
        CambiarPagina("")
    End Sub


    ''' <summary>
    ''' Clicking the filter label empties the municipality filter text.
    ''' </summary>
    Private Sub lblAsigFiltrar_Click(sender As Object, e As EventArgs) Handles lblAsigFiltrar.Click
        txtAsigFiltro.Text = ""
    End Sub

    ''' <summary>
    ''' Each key release re-filters the municipalities and re-checks the assignment selection.
    ''' </summary>
    Private Sub txtAsigFiltro_KeyUp(sender As Object, e As KeyEventArgs) Handles txtAsigFiltro.KeyUp
        RellenarMunicipiosFiltro()
        ComprobarSeleccionAsignacion()
    End Sub
End Class
End Namespace
