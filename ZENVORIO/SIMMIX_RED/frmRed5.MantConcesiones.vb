' Maintains the concession level of a network hierarchy (manager, zone, concession, point of sale)
' shown as linked list boxes whose items read "ID | NAME". RellenarAreasManager loads the top list
' from Arma_7 with zero-padded IDs and clears the lower lists. The insert and edit handlers lock
' the lists, open the GC_Concesiones panel and set the shared accionGrupo flag.
' btnMantConcesAceptar_Click reads that flag to run an INSERT or an UPDATE on concesion_7 and the
' paired puntosventa_7 row. It then stores coordinates, either through frmMapaConcesion or from a
' territorio_7 lookup, and rebuilds the lists.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL_Base.WebDs

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm



#Region "COMUN"

    ''' <summary>
    ''' Wraps a value in single quotes and doubles any quote inside, so it can sit in the SQL text
    ''' as a string literal; Nothing becomes ''. Example: O'Neil gives 'O''Neil'.
    ''' </summary>
    Private Shared Function TextoSql(ByVal valor As String) As String
        Return "'" & If(valor, "").Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Fills Dev_lstMantAM with the Arma_7 rows for the current Red and IdUnico, then empties the
    ''' zone, concession and point-of-sale lists, since no manager is selected afterwards.
    ''' </summary>
    Private Sub RellenarAreasManager()

        Dev_lstMantAM.Items.Clear()


        ' Padding width for IDARMA. It stays 0 when the query returns no row at all.
        Dim idArmaTam = 0

        ' The aggregate returns one row. Its value is NULL when no Arma_7 row matches, which reads
        ' as an empty string below and sets the width to 2.
        Dim sqlTamañolOG = "SELECT max(len(IDARMA)) FROM Arma_7 " &
        "WHERE EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'"

        Dim dstamañoLOG As New DataSet
        dstamañoLOG = MyReader(sqlTamañolOG, True, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        If dstamañoLOG.Tables("Table").Rows.Count > 0 Then
            ' With a single aggregate row this loop runs once, so the last value read is the width
            ' used.
            For i = 0 To dstamañoLOG.Tables("Table").Rows.Count - 1
                If dstamañoLOG.Tables("Table").Rows(i).Item(0).ToString <> "" Then
                    idArmaTam = CInt(dstamañoLOG.Tables("Table").Rows(i).Item(0).ToString)
                Else
                    idArmaTam = 2
                End If
            Next
        End If

        ' Builds a prefix of idArmaTam zeros that the next query uses as padding.
        Dim cad As String
        cad = ""
        For i = 0 To idArmaTam - 1
            cad = cad & "0"
        Next

        ' RIGHT(zeros + id, width) left-pads every ID to the longest length. Example: width 3 and
        ' IDARMA 7 give '0007', trimmed to '007'.
        Dim SqlAreaManagers = "SELECT RIGHT('" + cad + "'+cast(IDARMA AS varchar)," & idArmaTam & "),NOMBRE FROM Arma_7 " &
                      "WHERE EMPRESA='" & UserInfo.Red & "' " &
                      " AND IDUNICO='" & UserInfo.IdUnico & "' ORDER BY IDARMA"

        ' The same DataSet variable is reused for the second query.
        dstamañoLOG.Tables.Clear()
        dstamañoLOG = MyReader(SqlAreaManagers, True, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
        If dstamañoLOG.Tables("Table").Rows.Count > 0 Then
            For i = 0 To dstamañoLOG.Tables("Table").Rows.Count - 1
                ' Items take the form "ID | NOMBRE". The handlers below recover the ID by taking
                ' the text before " | ".
                Dev_lstMantAM.Items.Add(dstamañoLOG.Tables("Table").Rows(i).Item(0) & " | " & dstamañoLOG.Tables("Table").Rows(i).Item(1))
            Next
        End If


        ' The lower levels are cleared because they depend on a manager selection, which the next
        ' lines reset.
        Dev_lstMantZonas.Items.Clear()
        Dev_lstMantConcesiones.Items.Clear()
        Dev_lstMantPV.Items.Clear()
        Dev_lstMantAM.SetSelected(0, False)

        ' Group captions come from the configurable level names, not fixed text.
        GCMantZonas.Text = UserInfo.nivelesRed.Nivel2
        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4
    End Sub

#End Region

#Region "MANTENIMIENTO"

#Region "CONCESION"
    ''' <summary>
    ''' Starts an insert under the selected zone. It prefills the manager and zone IDs from the
    ''' current selections and then disables the lists while the panel is open.
    ''' </summary>
    Private Sub concInsertar2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles concInsertar2.ElementClick
        ' Without a zone the handler only shows a message and re-enables the maintenance tab.
        If Dev_lstMantZonas.SelectedItems.Count < 1 Then
            XtraMessageBox.Show("Primero debe seleccionar la " & UserInfo.nivelesRed.Nivel2 & " de la " & UserInfo.nivelesRed.Nivel3 & " que quiere insertar.", "Simmix", MessageBoxButtons.OK)

            HabilitarControles(constTabMANTENIMIENTO, True)
            Return
        Else

            LimpiarConcesion()

            RellenarComboProvincias()
            GCMantConcesiones.Text = "Insertar " & UserInfo.nivelesRed.Nivel3 & "..."

            Dim armaSelect As String
            ' InStr is 1-based, so its result minus 1 is the length of the text before " | ".
            ' Example: "007 | NORTE" gives InStr 4 and Substring(0, 3) = "007".
            armaSelect = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, (InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1))
            txtMantConcesAM.Text = armaSelect
            txtMantConcesAM.Enabled = False

            Dim zonaSelect As String
            ' The zone ID must be read here, before the loop below deselects every zone item and
            ' SelectedIndex no longer points to it.
            zonaSelect = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, (InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1))
            txtMantConcesZona.Text = zonaSelect
            txtMantConcesZona.Enabled = False

            grdMantenimiento.Visible = False

            For i = 0 To Dev_lstMantZonas.Items.Count - 1
                Dev_lstMantZonas.SetSelected(i, False)
            Next
            Dev_lstMantZonas.Enabled = False
            Dev_lstMantConcesiones.Items.Clear()
            GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
            Dev_lstMantConcesiones.Enabled = False
            Dev_lstMantPV.Items.Clear()
            GCMantpv.Text = UserInfo.nivelesRed.Nivel4
            Dev_lstMantPV.Enabled = False
            For i = 0 To Dev_lstMantRegiones.Items.Count - 1
                Dev_lstMantRegiones.SetSelected(i, False)
            Next
            Dev_lstMantRegiones.Enabled = False
            Dev_lstMantProvincias.Items.Clear()
            GCMantProvincias.Text = "Provincias"
            Dev_lstMantProvincias.Enabled = False

            ' Shows the panel at a fixed size and position, replacing the hidden maintenance grid.
            GC_Concesiones.Visible = True
            GC_Concesiones.Size = New System.Drawing.Size(349, 458)
            MostrarGrupo(GC_Concesiones, 216, 5)

            ' Receives the selected manager and zone IDs, with "0" in the concession position
            ' because no number has been entered yet.
            InsertarCamposAdiciones(constCONCESION, GC_Concesiones, UserInfo.Red, "", armaSelect, zonaSelect, "0", "")

            ' Tells btnMantConcesAceptar_Click to take its insert branch.
            accionGrupo = constAccionInsertar

            TileNavPane1.HideDropDownWindow()


        End If
    End Sub

    ''' <summary>
    ''' Opens the panel to edit the one selected concession. Unlike insert, it leaves the list
    ''' selection in place because the accept handler reads it as the original key.
    ''' </summary>
    Private Sub concEditar2_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles concEditar2.ElementClick

        If Dev_lstMantConcesiones.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel3 & " que quiere editar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Return
        End If

        ' The ID text is compared with the number 999 under VB's implicit conversion, so "999" and
        ' "0999" are both refused.
        If Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, (InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)) = 999 Then
            XtraMessageBox.Show("La " & UserInfo.nivelesRed.Nivel3 & " " & Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString & " no se puede editar.", "Simmix", MessageBoxButtons.OK)
            HabilitarControles(constTabMANTENIMIENTO, True)
            Return
        End If

        grdMantenimiento.Visible = False

        GC_Concesiones.Text = "Editar " & UserInfo.nivelesRed.Nivel3 & "..."
        GC_Concesiones.Size = New System.Drawing.Size(349, 458)
        MostrarGrupo(GC_Concesiones, 216, 5)
        GC_Concesiones.Visible = True

        ' Runs after the panel is shown and before the lists are disabled, while the concession
        ' selection is still readable.
        CargarConcesion()

        Dev_lstMantZonas.Enabled = False
        Dev_lstMantConcesiones.Enabled = False
        Dev_lstMantPV.Enabled = False
        Dev_lstMantRegiones.Enabled = False
        Dev_lstMantProvincias.Enabled = False

        ' Tells btnMantConcesAceptar_Click to take its update branch.
        accionGrupo = constAccionEditar

        TileNavPane1.HideDropDownWindow()

    End Sub

    ''' <summary>
    ''' Validates the panel, writes the insert or the update chosen by accionGrupo, stamps
    ''' Redes_Mantenimiento, sets coordinates and rebuilds the maintenance view.
    ''' </summary>
    Private Sub btnMantConcesAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnMantConcesAceptar.Click
        If txtMantConcesN.Text = "" Or txtMantConcesNombre.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If IsNumeric(txtMantConcesN.Text) = False Then
            XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        ' CDbl compares the value numerically, so "999.0" or "0999" are refused as well.
        If CDbl(txtMantConcesN.Text) = 999 Then
            XtraMessageBox.Show("El ID 999 está reservado para el territorio sin asignar, elija otro ID.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If txtMantConcesCod.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar el código de la " & UserInfo.nivelesRed.Nivel3 & "", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If


        ' Province, municipality and postal code are all required, because the geolocation step
        ' searches by the three together.
        If cmbMantConcesProvincia.Text Is Nothing OrElse cmbMantConcesProvincia.Text = "" Then
            XtraMessageBox.Show("Debe elegir una provincia", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If cmbMantConcesLocalidad.Text Is Nothing OrElse cmbMantConcesLocalidad.Text = "" Then
            XtraMessageBox.Show("Debe elegir un municipio", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If cmbMantConcesCP.Text Is Nothing OrElse cmbMantConcesCP.Text = "" Then
            XtraMessageBox.Show("Debe elegir un código postal", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor


        ' Manager and zone come from the disabled text boxes filled when the panel was opened.
        Dim armaSelect As String = ""
        armaSelect = txtMantConcesAM.Text


        Dim zonaSelect As String = ""
        zonaSelect = txtMantConcesZona.Text

        ' The open-point checkbox is stored as the text '1' or '0'.
        Dim openpoint As String = "0"

        If checkOpenPoint.Checked Then
            openpoint = "1"
        End If

        If accionGrupo = constAccionInsertar Then


            ' Rejects a number already used within the same manager, zone and IdUnico before
            ' anything is written.
            Dim sda As New DataSet
            sda = MyReader("select * from concesion_7 where IdArma=" & TextoSql(armaSelect) & " AND IdZona=" & TextoSql(zonaSelect) & " " & _
                           " and IdConcesion=" & TextoSql(txtMantConcesN.Text) & " AND IDUNICO=" & TextoSql(UserInfo.IdUnico), True, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If sda.Tables("Table").Rows.Count > 0 Then
                XtraMessageBox.Show("Ya existe en Nº:" & txtMantConcesN.Text & " en la zona: " & zonaSelect & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim SqlConcesion As String
            ' One batch inserts the concession and a point of sale that reuses the concession
            ' number as both IDCONCESION and IDPV. Example: number 12 creates concesion_7
            ' IDCONCESION '12' and puntosventa_7 IDCONCESION '12', IDPV '12'.
            SqlConcesion = "INSERT INTO concesion_7 (IDUNICO,EMPRESA,IDCONCESION,NOMBRE,IDZONA,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,CODCONCESION,OPEN_POINT,IDARMA) VALUES (" & TextoSql(UserInfo.IdUnico.Trim) & "," & TextoSql(UserInfo.Red.Trim) & "," & TextoSql(txtMantConcesN.Text.Trim) & "," & TextoSql(txtMantConcesNombre.Text.Trim) & "," & TextoSql(zonaSelect.Trim) & "," & TextoSql(txtMantConcesDireccion.Text.Trim) & "," & TextoSql(cmbMantConcesLocalidad.Text.Trim) & "," & TextoSql(cmbMantConcesCP.Text.Trim) & "," & TextoSql(cmbMantConcesProvincia.Text.Trim) & "," & TextoSql(txtMantConcesTelefono.Text.Trim) & "," & TextoSql(txtMantConcesFax.Text.Trim) & "," & TextoSql(txtMantConcesMail.Text.Trim) & "," & TextoSql(txtMantConcesContacto.Text.Trim) & "," & TextoSql(txtMantConcesCod.Text.Trim) & "," & TextoSql(openpoint) & "," & TextoSql(armaSelect.Trim) & ") "
            SqlConcesion = SqlConcesion & " INSERT INTO puntosventa_7 (IDUNICO,EMPRESA,IDCONCESION,IDPV,NOMBRE,IDZONA,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,CODPV,IDARMA) VALUES (" & TextoSql(UserInfo.IdUnico.Trim) & "," & TextoSql(UserInfo.Red.Trim) & "," & TextoSql(txtMantConcesN.Text.Trim) & "," & TextoSql(txtMantConcesN.Text.Trim) & "," & TextoSql(txtMantConcesNombre.Text.Trim) & "," & TextoSql(zonaSelect.Trim) & "," & TextoSql(txtMantConcesDireccion.Text.Trim) & "," & TextoSql(cmbMantConcesLocalidad.Text.Trim) & "," & TextoSql(cmbMantConcesCP.Text.Trim) & "," & TextoSql(cmbMantConcesProvincia.Text.Trim) & "," & TextoSql(txtMantConcesTelefono.Text.Trim) & "," & TextoSql(txtMantConcesFax.Text.Trim) & "," & TextoSql(txtMantConcesMail.Text.Trim) & "," & TextoSql(txtMantConcesContacto.Text.Trim) & "," & TextoSql(txtMantConcesCod.Text.Trim) & "," & TextoSql(armaSelect) & ") "

            MyReader(SqlConcesion, False, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)


            ' Extra fields are saved twice, once for the concession and once for its paired point
            ' of sale, which gets the number as its own ID.
            GrabarCamposAdicionales(constCONCESION, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, armaSelect, zonaSelect, txtMantConcesN.Text, "")

            GrabarCamposAdicionales(constPUNTOVENTA, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, armaSelect, zonaSelect, txtMantConcesN.Text, txtMantConcesN.Text)

            ' IdCon holds the key that the coordinate updates further down use.
            IdCon = txtMantConcesN.Text

        End If

        Dim HayCambioDireccion = False

        If accionGrupo = constAccionEditar Then

            ' The original number is taken from the list selection because txtMantConcesN may have
            ' been changed. The UPDATE finds the row by this old value while SET writes the new
            ' one.
            Dim Concesion = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, (InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1))
            ' Text after " | ": InStr + 2 is the 0-based index just past the separator. Example:
            ' "12 | CENTRO" gives InStr 3, start 5 and length 11 − 3 − 2 = 6, which is "CENTRO".
            Dim ConcesionNombre = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2, (Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 2))

            ' The result is only passed on to frmMapaConcesion as hayCambioDireccion.
            HayCambioDireccion = getHayCambioDireccion(UserInfo.IdUnico, armaSelect, zonaSelect, Concesion, "", cmbMantConcesProvincia.Text, cmbMantConcesLocalidad.Text, cmbMantConcesCP.Text, txtMantConcesDireccion.Text)

            ' Line feeds in the address become spaces so the stored text stays on one line.
            Dim stringSQL2 As String = "UPDATE concesion_7 SET IDCONCESION=" & _
                                    TextoSql(txtMantConcesN.Text.Trim) & ",NOMBRE=" & TextoSql(txtMantConcesNombre.Text.Trim) & ",DIRECCION=" & _
                                    TextoSql(txtMantConcesDireccion.Text.Replace(vbLf, " ")) & ",MUNICIPIO=" & TextoSql(cmbMantConcesLocalidad.Text.ToString.Trim) & ",CP=" & TextoSql(cmbMantConcesCP.Text) & ",PROVINCIA=" & TextoSql(cmbMantConcesProvincia.Text.ToString.Trim) & ",TLFNO=" & _
                                    TextoSql(txtMantConcesTelefono.Text.Trim) & ",FAX=" & TextoSql(txtMantConcesFax.Text.Trim) & ",EMAIL=" & TextoSql(txtMantConcesMail.Text.Trim) & ",CONTACTO=" & _
                                    TextoSql(txtMantConcesContacto.Text.Trim) & ",IDZONA=" & TextoSql(txtMantConcesZona.Text.Trim) & ",CODCONCESION=" & TextoSql(txtMantConcesCod.Text.Trim) & ", OPEN_POINT=" & TextoSql(openpoint) & _
                                    " WHERE IDARMA=" & TextoSql(armaSelect) & " AND IDCONCESION=" & TextoSql(Concesion) & " AND IDZONA=" & TextoSql(zonaSelect) & _
                                    " AND IDUNICO=" & TextoSql(UserInfo.IdUnico)

            ' Only when UserInfo.PuntosVenta is False is the paired point of sale (IDPV =
            ' IDCONCESION = old number) updated along with it. Otherwise puntosventa_7 is left
            ' untouched.
            If UserInfo.PuntosVenta = False Then
                stringSQL2 = stringSQL2 & " UPDATE puntosventa_7 SET IDPV=" & _
                                    TextoSql(txtMantConcesN.Text.Trim) & ",IDCONCESION=" & TextoSql(txtMantConcesN.Text.Trim) & ",NOMBRE=" & TextoSql(txtMantConcesNombre.Text.Trim) & ",DIRECCION=" & _
                                    TextoSql(txtMantConcesDireccion.Text.Replace(vbLf, " ")) & ",MUNICIPIO=" & TextoSql(cmbMantConcesLocalidad.Text.ToString.Trim) & ",CP=" & TextoSql(cmbMantConcesCP.Text) & ",PROVINCIA=" & TextoSql(cmbMantConcesProvincia.Text.ToString.Trim) & ",TLFNO=" & _
                                    TextoSql(txtMantConcesTelefono.Text.Trim) & ",FAX=" & TextoSql(txtMantConcesFax.Text.Trim) & ",EMAIL=" & TextoSql(txtMantConcesMail.Text.Trim) & ",CONTACTO=" & _
                                    TextoSql(txtMantConcesContacto.Text.Trim) & ",IDZONA=" & TextoSql(txtMantConcesZona.Text.Trim) & ",CODPV=" & TextoSql(txtMantConcesCod.Text.Trim) & _
                                    " WHERE IDARMA=" & TextoSql(armaSelect) & " AND IDPV=" & TextoSql(Concesion) & " AND IDCONCESION=" & TextoSql(Concesion) & " AND IDZONA=" & TextoSql(zonaSelect) & _
                                    " AND IDUNICO=" & TextoSql(UserInfo.IdUnico)
            End If
            ' Removes any remaining line feeds from the whole batch before it is run.
            stringSQL2 = stringSQL2.Replace(vbLf, " ")
            MyReader(stringSQL2, False, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)



            GrabarCamposAdicionales(constCONCESION, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, armaSelect, zonaSelect, txtMantConcesN.Text, "")

            ' Same condition as the paired UPDATE above, so extra fields follow the point-of-sale
            ' row only when it was updated.
            If UserInfo.PuntosVenta = False Then
                GrabarCamposAdicionales(constPUNTOVENTA, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, armaSelect, zonaSelect, txtMantConcesN.Text, txtMantConcesN.Text)
            End If

            IdCon = txtMantConcesN.Text.Trim

        End If

        ' The label later shows this client time. The database stamp uses the server's getdate().
        Dim FechaAct As DateTime = Now()
        MyReader("Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = " & TextoSql(UserInfo.IdUnico) & " ", False, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        IdZona = zonaSelect
        nomCon = txtMantConcesNombre.Text
        dirCon = txtMantConcesDireccion.Text

        ' There are two coordinate paths: the modal map form when mapasMappoint is set, otherwise
        ' a table lookup.
        If UserInfo.mapasMappoint Then
            ' Hands every value the map form needs, including the new key in IdCon, before showing
            ' it modally.
            With frmMapaConcesion
                .tipo = constCONCESION
                .nomCon = nomCon
                .IdArma = armaSelect
                .IdZona = IdZona
                .IdCon = IdCon
                .dirCon = dirCon
                .localidad = cmbMantConcesLocalidad.Text
                .provincia = cmbMantConcesProvincia.Text
                .cp = cmbMantConcesCP.Text
                .hayCambioDireccion = HayCambioDireccion
                frmMapaConcesion.ShowDialog()
            End With
        Else
            ' Takes the first territorio_7 row in administracionOnline matching province,
            ' municipality and postal code exactly.
            Dim SqlGeo = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where " & _
                " PROVINCIA=" & TextoSql(cmbMantConcesProvincia.Text) & " AND " & _
                " NMUNI=" & TextoSql(cmbMantConcesLocalidad.Text) & " AND " & _
                " CPOST=" & TextoSql(cmbMantConcesCP.Text)

            Dim dstGeo As New DataSet
            dstGeo = MyReader(SqlGeo, True, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If dstGeo.Tables("Table").Rows.Count > 0 Then
                ' Decimal commas become dots so SQL reads the coordinates as numbers. Example:
                ' "40,4168" becomes "40.4168". LONGITUD is written unquoted and LATITUD quoted. If
                ' no row is found, no coordinates are written.
                SqlGeo = "UPDATE concesion_7 SET LONGITUD=" & Replace(dstGeo.Tables("Table").Rows(0).Item(1), ",", ".") & ",LATITUD='" & Replace(dstGeo.Tables("Table").Rows(0).Item(0), ",", ".") & "' WHERE IDARMA=" & TextoSql(armaSelect) & " AND IDCONCESION=" & TextoSql(IdCon) & " AND IDZONA=" & TextoSql(zonaSelect) & _
                        " AND IDUNICO=" & TextoSql(UserInfo.IdUnico)
                MyReader(SqlGeo, False, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            End If

            ' Copies the same coordinates to the paired point of sale, under the same PuntosVenta
            ' rule as the update.
            If UserInfo.PuntosVenta = False AndAlso dstGeo.Tables("Table").Rows.Count > 0 Then
                SqlGeo = "UPDATE puntosventa_7 SET LONGITUD=" & Replace(dstGeo.Tables("Table").Rows(0).Item(1), ",", ".") & ",LATITUD='" & Replace(dstGeo.Tables("Table").Rows(0).Item(0), ",", ".") & "' WHERE IDARMA=" & TextoSql(armaSelect) & " AND IDPV=" & TextoSql(IdCon) & " AND IDCONCESION=" & TextoSql(IdCon) & " AND IDZONA=" & TextoSql(zonaSelect) & _
                        " AND IDUNICO=" & TextoSql(UserInfo.IdUnico)
                MyReader(SqlGeo, False, "CONNECTION_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            End If
        End If

        Me.Focus()


        ' Rebuilding the lists drops every selection, so the user has to pick the hierarchy again
        ' after saving.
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
        Dim dtsVacio As New DataSet
        ' Binding an empty DataSet and clearing the columns blanks both grids.
        grdMantenimiento.DataSource = dtsVacio
        gvMantenimiento.Columns.Clear()

        gvMantenimiento.ViewCaption = " "
        grdAsignacion.DataSource = dtsVacio

        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
        ' Re-enabled here, because the insert handler disabled it and other paths may expect it
        ' editable.
        txtMantConcesZona.Enabled = True

        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        ' Shows the save time from FechaAct as short date and short time.
        lblDatoLastMod.Text = FechaAct.ToShortDateString & " " & FechaAct.ToShortTimeString
        Cursor.Current = Cursors.Default

    End Sub


#End Region


#End Region

End Class
End Namespace
