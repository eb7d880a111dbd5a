Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL_Base
Imports PELRAVEL_Base.WebDs
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout
Imports System.Drawing
Imports System.Windows.Forms


Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copies network idRed from the *_redes_7 source tables into the user's working *_7 tables.
    ''' Every table gets a Delete followed by an Insert...Select, both limited to this user's
    ''' IDUNICO and EMPRESA, so loading a network again replaces the rows rather than adding to
    ''' them. The statements are joined into one string and sent in a single MyReader call. Each
    ''' fragment ends with a space so that the next statement does not run into it.
    ''' </summary>
    Private Sub CargarRed(ByVal idRed As String, ByVal nombreRed As String)
        Dim sql As String = ""
        Try
            Cursor.Current = Cursors.WaitCursor
            ' IDUNICO and EMPRESA come from UserInfo and are written as quoted literals into every
            ' Delete filter and every Insert's Select list. idRed is written unquoted, so it must
            ' be numeric text.
            sql = "Delete Arma_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into Arma_7 (IDUNICO,EMPRESA,IDARMA,NOMBRE) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "', IDARMA,NOMBRE "
            sql = sql & "from Arma_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete zona_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into zona_7 (IDUNICO,EMPRESA,IDZONA,NOMBRE,IDARMA) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "', IDZONA,NOMBRE,IDARMA "
            sql = sql & "from zona_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete concesion_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into concesion_7 (IDUNICO,EMPRESA,IDZONA,IDCONCESION,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODCONCESION,OPEN_POINT,IDARMA) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "', IDZONA,IDCONCESION,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODCONCESION,OPEN_POINT,IDARMA "
            sql = sql & "from concesion_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete puntosventa_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into puntosventa_7 (IDUNICO,EMPRESA,IDZONA,IDCONCESION,IDPV,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODPV,IDARMA) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "', IDZONA,IDCONCESION,IDPV,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODPV,IDARMA "
            sql = sql & "from puntosventa_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete region_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into region_7 (IDUNICO,EMPRESA,IDREGION,NOMBRE) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "',IDREGION,NOMBRE "
            sql = sql & "from region_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete idr_idp_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into idr_idp_7 (IDUNICO,EMPRESA,IDREGION,IDPROV) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "',IDREGION,IDPROV "
            sql = sql & "from idr_idp_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete red_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            ' The red_7 column order here is IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI,
            ' CPOST, IDPV, SPLIT, IDARMA. The filler insert below and the regrouping insert in
            ' pvBorrar2 have no column list, so they depend on this positional order.
            sql = sql & "Insert into red_7 (IDUNICO,EMPRESA,IDZONA,IDCONCESION,IDPROV,NMUNI,CPOST,IDPV,SPLIT,IDARMA) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "',IDZONA,IDCONCESION,IDPROV,NMUNI,CPOST,IDPV,SPLIT,IDARMA "
            sql = sql & "from red_redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete ConcesionAdicionales_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into ConcesionAdicionales_7 (IDUNICO,EMPRESA,[IDARMA], [IDZONA], [IDCONCESION], [NUM_CAMPO], [NUM_SUBCAMPO], [VALOR] ) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "',[IDARMA], [IDZONA], [IDCONCESION], [NUM_CAMPO], [NUM_SUBCAMPO], [VALOR]  "
            sql = sql & "from concesionAdicionales_Redes_7 where ID_RED = " & idRed.Trim & " "
            sql = sql & "Delete puntosventaAdicionales_7 where IDUNICO = '" & UserInfo.IdUnico.ToString.Trim & "' and EMPRESA = '" & UserInfo.Red.Trim & "' "
            sql = sql & "Insert into puntosventaAdicionales_7 (IDUNICO,EMPRESA,[IDARMA], [IDZONA], [IDCONCESION], [IDPV], [NUM_CAMPO], [NUM_SUBCAMPO], [VALOR] ) "
            sql = sql & "Select '" & UserInfo.IdUnico.ToString.Trim & "', '" & UserInfo.Red.Trim & "',[IDARMA], [IDZONA], [IDCONCESION], [IDPV], [NUM_CAMPO], [NUM_SUBCAMPO], [VALOR]  "
            sql = sql & "from puntosventaAdicionales_Redes_7 where ID_RED = " & idRed.Trim & " "
            ' The label is filled from this client-side time, while the stored FECHA_DESCARGA
            ' comes from the server's getdate(). The two can differ slightly.
            Dim fecha As DateTime = Now
            ' Redes_Mantenimiento keeps one row per ID_USER recording which network is loaded.
            ' CargarRedActual reads it back on later starts. ULTIMA_MOD starts as null and is set
            ' only when a later edit such as pvBorrar2 runs.
            sql = sql & "Delete Redes_Mantenimiento where ID_USER = '" & UserInfo.IdUnico.Trim & "' "
            sql = sql & "Insert into Redes_Mantenimiento (ID_USER, NOMBRE_EMPRESA, NOMBRE_RED, FECHA_DESCARGA,ULTIMA_MOD) "
            ' Doubling the apostrophes keeps a network name such as O'Neil inside the SQL literal.
            sql = sql & "values ('" & UserInfo.IdUnico.Trim & "', '" & UserInfo.Red.Trim & "', '" & nombreRed.Trim.Replace("'", "''") & "', getdate(), null) "
            ' Adds to red_7 every province/municipality/postcode combination from territorio_7
            ' that has no row yet for this user and company. The anti-join (Left Join ... where
            ' red_7.CPOST Is null) finds the gaps. Each gap goes to the placeholder hierarchy:
            ' IDZONA 99, IDCONCESION 999, IDPV 9999, IDARMA 99, with SPLIT 100. This must run
            ' after the red_7 copy above, or every territory would look unassigned.
            sql = sql & "insert into red_7 select distinct '" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "',99,999,t.IDPROV,t.NMUNI,t.CPOST,9999,100,99 from administracionOnline.dbo.territorio_7 t Left Join (select * from red_7 where IDUNICO='" & UserInfo.IdUnico.Trim & "' AND EMPRESA='" & UserInfo.Red.Trim & "' ) red_7 ON red_7.IDPROV = t.IDPROV AND red_7.NMUNI = t.NMUNI AND red_7.CPOST = t.CPOST where red_7.CPOST Is null "
            If sql.Length > 0 Then
                MyReader(sql, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            End If
            ' Runs after the batch, so it sees the newly loaded working tables.
            GrabarGeometria(UserInfo)
            ' Both grids still hold rows from the previously loaded network, so they are unbound.
            grdAsignacion.DataSource = Nothing
            grdMantenimiento.DataSource = Nothing
            lblNombreEmpresa.Text = UserInfo.Red.Trim & " - " & nombreRed.Trim
            lblFechaDescarga.Visible = True
            lblDatoFechaDesc.Visible = True
            lblDatoFechaDesc.Text = fecha.ToShortDateString & " " & fecha.ToShortTimeString
            ' A fresh download has ULTIMA_MOD null, so the last-modified labels are hidden to
            ' match.
            lblLastMod.Visible = False
            lblDatoLastMod.Visible = False
            MostrarInfo("Simmix", "Red cargada corretamente.", Me)
            ' The cursor is also reset after the Try block, so the error path does not leave the
            ' wait cursor showing.
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The exception details are not shown; only a fixed message appears.
            XtraMessageBox.Show("Error modificando la red", "Simmix", MessageBoxButtons.OK)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the insert form for a new point of sale under the chosen Nivel1/Nivel2/Nivel3 items.
    ''' The three checks run in hierarchy order, and the first missing selection stops the handler.
    ''' </summary>
    Private Sub pvInsertar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles pvInsertar2.ElementClick
        If Dev_lstMantAM.SelectedItems.Count < 1 Then
            XtraMessageBox.Show("Primero debe seleccionar el " & UserInfo.nivelesRed.Nivel1.Trim & " del punto de venta que quiere insertar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Exit Sub
        End If
        If Dev_lstMantZonas.SelectedItems.Count < 1 Then
            XtraMessageBox.Show("Primero debe seleccionar la " & UserInfo.nivelesRed.Nivel2.Trim & " del punto de venta que quiere insertar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Exit Sub
        End If

        If Dev_lstMantConcesiones.SelectedItems.Count < 1 Then
            XtraMessageBox.Show("Primero debe seleccionar la " & UserInfo.nivelesRed.Nivel3.Trim & " del punto de venta que quiere insertar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Exit Sub
        End If
        ' The identifiers are read from the current selections before the loops below clear those
        ' selections.
        LimpiarPuntoVenta()
        RellenarComboProvinciasPV()
        GCMantpv.Text = "Insertar " & UserInfo.nivelesRed.Nivel4 & "..."
        ' The identifier is the text before the first " | ". For "12 | Norte", InStr returns 3
        ' (1-based), so Substring(0, 2) gives "12". Every list item must contain " | ", or InStr
        ' returns 0 and Substring gets a negative length.
        Dim IdArma As String = (Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1))
        txtMantPVAM.Text = IdArma
        txtMantPVAM.Enabled = False
        Dim IdZona As String = (Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1))
        txtMantPVZona.Text = IdZona
        txtMantPVZona.Enabled = False
        Dim idConces As String = (Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1))
        txtMantPVConcesN.Text = idConces
        txtMantPVConcesN.Enabled = False
        grdMantenimiento.Visible = False
        ' Deselects and disables the hierarchy lists so the parent selection cannot change while
        ' the insert form is open. The point-of-sale and province lists are also emptied.
        For i As Integer = 0 To Me.Dev_lstMantZonas.Items.Count - 1
            Me.Dev_lstMantZonas.SetSelected(i, False)
        Next
        Me.Dev_lstMantZonas.Enabled = False
        For i As Integer = 0 To Me.Dev_lstMantConcesiones.Items.Count - 1
            Me.Dev_lstMantConcesiones.SetSelected(i, False)
        Next
        Me.Dev_lstMantConcesiones.Enabled = False
        For i As Integer = 0 To Me.Dev_lstMantPV.Items.Count - 1
            Me.Dev_lstMantPV.SetSelected(i, False)
        Next
        Me.Dev_lstMantPV.Enabled = False
        Me.Dev_lstMantPV.Items.Clear()
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4
        Dev_lstMantPV.Enabled = False
        For i As Integer = 0 To Me.Dev_lstMantRegiones.Items.Count - 1
            Me.Dev_lstMantRegiones.SetSelected(i, False)
        Next
        Me.Dev_lstMantRegiones.Enabled = False
        Me.Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = "Provincias"
        Dev_lstMantProvincias.Enabled = False
        GC_PV.Visible = True
        GC_PV.Size = New Size(352, 487)
        ' Shows the point-of-sale group at its fixed size and position. The additional-field
        ' editors are then built for the chosen parents, with an empty name and point-of-sale id
        ' "0" for the new record.
        MostrarGrupo(GC_PV, 216, 5)
        InsertarCamposAdiciones(constPUNTOVENTA, GC_PV, UserInfo.Red, "", IdArma, IdZona, idConces, "0")
        ' Stores the insert mode in accionGrupo for the code that handles the group's later
        ' action.
        accionGrupo = constAccionInsertar
        'Oculta el TileNavPane
        Me.TileNavPane1.HideDropDownWindow()
    End Sub
    ''' <summary>
    ''' Deletes one point of sale. Its territory in red_7 is merged into the placeholder 9999 entry
    ''' instead of being lost.
    ''' </summary>
    Private Sub pvBorrar2_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles pvBorrar2.ElementClick
        'Comprueba que haya seleccionado uno y solo un sistema
        If Dev_lstMantPV.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel4 & " que quiere borrar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim Idarma As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        Dim IdZona As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
        Dim IdConcesion As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
        ' The ids of all four levels are parsed from the " | " list items, the same way as in
        ' pvInsertar_ItemClick.
        Dim idPuntoVenta As String = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 1)
        ' The name is the text after " | ". For "105 | Centro" (length 12), InStr gives 4, the
        ' start is 6 and the length is 12-4-2 = 6, giving "Centro".
        Dim NombrePuntoVenta As String = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") + 2, Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Length - InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 2)
        ' 9999 is the placeholder point of sale that receives orphaned territory, so it cannot be
        ' deleted.
        If idPuntoVenta = 9999 Then
            XtraMessageBox.Show("El " & UserInfo.nivelesRed.Nivel4 & " " & Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString & " no se puede borrar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        Dim fecha As DateTime = Now
        If XtraMessageBox.Show("Esta acción borrará el " & UserInfo.nivelesRed.Nivel4 & " seleccionado. El Territorio afectado pasará al " & UserInfo.nivelesRed.Nivel4 & ": '9999 - Sin Terr. Asignado'." & "¿Está seguro que quiere continuar?" _
   , "Borrar el " & UserInfo.nivelesRed.Nivel4 & ": " & NombrePuntoVenta, MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
            ' #a holds the deleted point of sale's red_7 rows and #b holds all of the user's
            ' IDARMA 99 rows. Both sets are removed from red_7. Then #a is relabelled to the
            ' placeholder ids, and the union of the two sets is inserted again, grouped so that
            ' equal territory keys add their SPLIT. Example: if postcode 28001 was 40% for point
            ' of sale 105 and 60% already under 9999, it comes back as a single 9999 row with
            ' SPLIT 100.
            Dim Query As String = "SELECT * into #a from red_7 " & _
                                "WHERE IDARMA=" & Idarma & " AND IDZONA='" & IdZona.Trim & "' AND IDCONCESION='" & IdConcesion.Trim & "' AND IDPV=" & idPuntoVenta.Trim & "  AND IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            Query += " SELECT * into #b from red_7 " & _
                                  "WHERE IDARMA=99  AND IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            Query += "UPDATE #a SET IDARMA=99,IDZONA=99, IDCONCESION=999, IDPV=9999 "
            Query += "DELETE FROM red_7 WHERE IDARMA=" & Idarma.Trim & " AND  IDZONA='" & IdZona.Trim & "' AND IDCONCESION='" & IdConcesion.Trim & "' AND IDPV=" & idPuntoVenta.Trim & "  AND IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            Query += "DELETE FROM red_7 WHERE IDARMA=99 AND IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            Query += "INSERT INTO red_7 SELECT [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], SUM([SPLIT]) as SPLIT,IDARMA  " & _
                               "from  (select * from #a UNION ALL select * from #b)  a " & _
                                "GROUP BY [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV],IDARMA "
            ' Removes the point of sale itself after its territory has been moved.
            Query += "DELETE FROM puntosventa_7 WHERE IDARMA=" & Idarma.Trim & " AND IDZONA=" & IdZona.Trim & " AND IDCONCESION=" & IdConcesion.Trim & " AND IDPV=" & idPuntoVenta.Trim & "  AND IDUNICO='" & UserInfo.IdUnico.Trim & "' "

            MyReader(Query, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            ' Records the edit time that CargarRedActual later shows as the last modification.
            Query = "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico.Trim & "' "
            MyReader(Query, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)


        ' The refresh steps run only when the user answered Yes.
        Cursor.Current = Cursors.WaitCursor
        RellenarAreasManager()
        RellenarRegiones()
        RellenarProvinciasAsignacion()
        Me.Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = ""
        Me.Dev_lstAsigMunicipios.Items.Clear()
        Me.Dev_lstAsigCPs.Items.Clear()
        txtAsigFiltro.Text = ""
        HabilitarControles(constTabMANTENIMIENTO, True)
        ' A new empty DataSet is bound and the columns are cleared, so both grids show nothing
        ' until a new query fills them.
        Dim dt As New DataSet
        grdMantenimiento.DataSource = dt
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "
        grdAsignacion.DataSource = dt
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        lblDatoLastMod.Text = fecha.ToShortDateString & " " & fecha.ToShortTimeString
        End If
        'Oculta el TileNavPane
        Me.TileNavPane1.HideDropDownWindow()
        Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
