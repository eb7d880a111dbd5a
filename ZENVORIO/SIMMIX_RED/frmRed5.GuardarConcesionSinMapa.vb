Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.DXErrorProvider
Imports ZENVORIO.Declaraciones
Imports PELRAVEL_Base
Imports DevExpress.XtraEditors.Controls

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Column name used to read the province from the concession row loaded in CargarConcesion.
    ''' </summary>
    Private Const constPROVINCIA As String = "PROVINCIA"
    ''' <summary>
    ''' Tab name passed to HabilitarControles when a save finishes, so the maintenance tab's
    ''' controls are enabled again.
    ''' </summary>
    Private Const constTabMANTENIMIENTO As String = "MANTENIMIENTO"
    ''' <summary>
    ''' These are the values of accionGrupo. INSERTAR makes the save handlers add new rows and
    ''' EDITAR makes them update the row picked in the list. Any other value skips both branches,
    ''' but the shared refresh steps after them still run.
    ''' </summary>
    Private Const constAccionInsertar As String = "INSERTAR"
    Private Const constAccionEditar As String = "EDITAR"

    ''' <summary>
    ''' Saves the concession editor without a map. It validates the input, resolves the area-manager
    ''' and zone keys, then inserts or updates the concession together with its mirrored
    ''' point-of-sale row. It then records the modification time, may copy coordinates from the
    ''' territory table, and resets the maintenance screen. Each validation failure shows a message
    ''' and returns before any database call.
    ''' </summary>
    Private Sub btnMantConcesGuardarSinMapa_Click(sender As Object, e As EventArgs) Handles btnMantConcesGuardarSinMapa.Click

        ' Or evaluates both sides, and either empty field stops the save.
        If txtMantConcesN.Text = "" Or txtMantConcesNombre.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        ElseIf Not IsNumeric(txtMantConcesN.Text) Then
            XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        ElseIf txtMantConcesN.Text = "999" Then
            XtraMessageBox.Show("El ID 999 está reservado para el territorio sin asignar, elija otro ID.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        ElseIf txtMantConcesCod.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar el código de la " & UserInfo.nivelesRed.Nivel3 & "", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        ElseIf cmbMantConcesProvincia.Text Is Nothing OrElse cmbMantConcesProvincia.Text = "" Then
            XtraMessageBox.Show("Debe elegir una provincia", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        ElseIf cmbMantConcesLocalidad.Text Is Nothing OrElse cmbMantConcesLocalidad.Text = "" Then
            XtraMessageBox.Show("Debe elegir un municipio", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        ElseIf cmbMantConcesCP.Text Is Nothing OrElse cmbMantConcesCP.Text = "" Then
            XtraMessageBox.Show("Debe elegir un código postal", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If


        ' The wait cursor covers the database round trips and is set back to default on the last
        ' line.
        Cursor.Current = Cursors.WaitCursor
        ' OPEN_POINT is written as "0" or "1". CargarConcesion reads it back by comparing the
        ' trimmed column with "1".
        Dim open As String = "0"
        If checkOpenPoint.Checked = True Then
            open = "1"
        End If

        Dim Id_Am As String = ""
        ' When CargarConcesion loads an existing concession, it puts the area-manager ID in
        ' txtMantConcesAM and disables the box. A disabled box therefore means its text is used;
        ' otherwise the ID is parsed from the selected list item.
        If txtMantConcesAM.Enabled = False Then
            Id_Am = txtMantConcesAM.Text
        Else
            ' List items read "ID | Name", and InStr gives the 1-based position of " | ". For "12
            ' | Norte" it returns 3, so Substring(0, 2) yields "12". An item without " | ", or no
            ' selection (SelectedIndex -1), makes this throw.
            Id_Am = Dev_lstMantAM.Items.Item(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items.Item(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)

        End If

        Dim Id_Zona As String = ""
        ' The zone follows the same rule. A disabled zone box, as CargarConcesion leaves it,
        ' supplies the ID; otherwise the selected zone item is parsed.
        If txtMantConcesZona.Enabled = False Then
            Id_Zona = txtMantConcesZona.Text
        Else
            Id_Zona = Dev_lstMantZonas.Items.Item(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items.Item(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)

        End If

        If accionGrupo = constAccionInsertar Then
            Dim ds As New DataSet
            ' Duplicate check. A row with the same area manager, zone and concession number for
            ' this user's IdUnico stops the insert with a message.
            ds = WebDs.MyReader("select * from concesion_7 where IDARMA='" & EscaparSql(Id_Am.ToString) & "' and IdZona='" & EscaparSql(Id_Zona) & "'  and IdConcesion='" & EscaparSql(txtMantConcesN.Text) & "' AND IDUNICO='" & UserInfo.IdUnico & "'", True, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                XtraMessageBox.Show("Ya existe en " & "Nº:" & txtMantConcesN.Text & " en la zona: " & Id_Zona & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If

            ' Define el Query con la sentencia Sql a pasar al servidor
            Dim sQuery As String
            ' Text fields have their single quotes doubled, either directly or through EscaparSql,
            ' before being placed in quoted literals. The concession number and the open flag are
            ' written unquoted, as numbers.
            sQuery = "INSERT INTO concesion_7 " & _
                    "(IDUNICO,EMPRESA,IDCONCESION,NOMBRE,IDZONA,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,CODCONCESION,OPEN_POINT,IDARMA) " & _
                    "VALUES ('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantConcesN.Text.Trim & ",'" & txtMantConcesNombre.Text.Replace("'", "''").Trim & "','" & EscaparSql(Id_Zona.Trim) & "','" & txtMantConcesDireccion.Text.Replace("'", "''").Trim & "','" & cmbMantConcesLocalidad.Text.Replace("'", "''").Trim & "','" & EscaparSql(cmbMantConcesCP.Text.Trim) & "','" & cmbMantConcesProvincia.Text.Replace("'", "''").Trim & "','" & txtMantConcesTelefono.Text.Replace("'", "''").Trim & "','" & txtMantConcesFax.Text.Replace("'", "''").Trim & "','" & txtMantConcesMail.Text.Replace("'", "''").Trim & "','" & txtMantConcesContacto.Text.Replace("'", "''").Trim & "','" & txtMantConcesCod.Text.Replace("'", "''").Trim & "'," & open & ",'" & EscaparSql(Id_Am.Trim) & "') "

            'concesion
            sQuery = sQuery & "INSERT INTO puntosventa_7 " & _
                        "(IDUNICO,EMPRESA,IDCONCESION,IDPV,NOMBRE,IDZONA,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,CODPV,IDARMA) " & _
                        "VALUES ('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantConcesN.Text.Trim & "," & txtMantConcesN.Text.Trim & ",'" & txtMantConcesNombre.Text.Replace("'", "''").Trim & "','" & EscaparSql(Id_Zona.Trim) & "','" & txtMantConcesDireccion.Text.Replace("'", "''").Trim & "','" & cmbMantConcesLocalidad.Text.Replace("'", "''").Trim & "','" & EscaparSql(cmbMantConcesCP.Text.Trim) & "','" & cmbMantConcesProvincia.Text.Replace("'", "''").Trim & "','" & txtMantConcesTelefono.Text.Replace("'", "''").Trim & "','" & txtMantConcesFax.Text.Replace("'", "''").Trim & "','" & txtMantConcesMail.Text.Replace("'", "''").Trim & "','" & txtMantConcesContacto.Text.Replace("'", "''").Trim & "','" & txtMantConcesCod.Text.Replace("'", "''").Trim & "','" & EscaparSql(Id_Am) & "') "

            ' Both INSERT statements go to the server in one string and one call. The first adds
            ' the concession row; the second adds a point-of-sale row with the same name, address
            ' and contact data, whose IDPV and IDCONCESION both equal the concession number.
            WebDs.MyReader(sQuery, False, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)

            ' Grabar campos adicionales
            GrabarCamposAdicionales(constCONCESION, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, Id_Am, Id_Zona, txtMantConcesN.Text, "")
            ' The previous line saves extra fields for the concession with an empty point-of-sale
            ' key. This line saves them for the mirrored point of sale, using the concession
            ' number for both keys.
            GrabarCamposAdicionales(constPUNTOVENTA, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, Id_Am, Id_Zona, txtMantConcesN.Text, txtMantConcesN.Text)

            ' IdCon keys the coordinate updates further down.
            IdCon = txtMantConcesN.Text
        End If

        ' This is a separate If rather than ElseIf, but accionGrupo does not change in between, so
        ' at most one branch runs.
        If accionGrupo = constAccionEditar Then

            ' The old concession number comes from the selected list item, not from the text box,
            ' so renumbering works. The WHERE clauses match the old number while SET writes the
            ' new one. For example, with "7 | Centro" selected and 8 typed, row 7 becomes
            ' IDCONCESION 8.
            Dim Concesion As String = Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
            Dim Name As String = Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 2)

            ' Define el Query con la sentencia Sql a pasar al servidor
            Dim sQuery As String
            ' The WHERE keys use the area manager and zone resolved above, while IDZONA is set
            ' from the text of txtMantConcesZona.
            sQuery = "UPDATE concesion_7 SET IDCONCESION='" & EscaparSql(txtMantConcesN.Text.Trim) & "',NOMBRE='" & txtMantConcesNombre.Text.Replace("'", "''").Trim & "',DIRECCION='" & txtMantConcesDireccion.Text.Replace("'", "''").Trim & "',MUNICIPIO='" & cmbMantConcesLocalidad.Text.ToString.Replace("'", "''").Trim & "',CP='" & EscaparSql(cmbMantConcesCP.Text.Trim) & "',PROVINCIA='" & cmbMantConcesProvincia.Text.ToString.Replace("'", "''").Trim & "',TLFNO='" & txtMantConcesTelefono.Text.Replace("'", "''").Trim & "',FAX='" & txtMantConcesFax.Text.Replace("'", "''").Trim & "',EMAIL='" & txtMantConcesMail.Text.Replace("'", "''").Trim & "',CONTACTO='" & txtMantConcesContacto.Text.Replace("'", "''").Trim & "',IDZONA='" & EscaparSql(txtMantConcesZona.Text.Trim) & "', CODCONCESION='" & txtMantConcesCod.Text.Replace("'", "''").Trim & "', OPEN_POINT='" & open & "' WHERE IDCONCESION='" & EscaparSql(Concesion) & "' AND IDARMA='" & EscaparSql(Id_Am) & "' AND IDZONA='" & EscaparSql(Id_Zona) & "' AND IDUNICO='" & UserInfo.IdUnico & "'"
            ' This second statement in the same batch updates the mirrored point-of-sale row,
            ' found by IDPV and IDCONCESION both equal to the old number. It sets both to the new
            ' number, so the pair stays equal.
            sQuery = sQuery & " UPDATE puntosventa_7 SET IDPV=" & txtMantConcesN.Text.Trim & ",IDCONCESION=" & txtMantConcesN.Text.Trim & ",NOMBRE='" & txtMantConcesNombre.Text.Replace("'", "''").Trim & "',DIRECCION='" & txtMantConcesDireccion.Text.Replace("'", "''").Trim & "',MUNICIPIO='" & cmbMantConcesLocalidad.Text.ToString.Replace("'", "''").Trim & "',CP='" & EscaparSql(cmbMantConcesCP.Text.Trim) & "',PROVINCIA='" & cmbMantConcesProvincia.Text.ToString.Replace("'", "''").Trim & "',TLFNO='" & txtMantConcesTelefono.Text.Replace("'", "''").Trim & "',FAX='" & txtMantConcesFax.Text.Replace("'", "''").Trim & "',EMAIL='" & txtMantConcesMail.Text.Replace("'", "''").Trim & "',CONTACTO='" & txtMantConcesContacto.Text.Replace("'", "''").Trim & "',IDZONA='" & EscaparSql(txtMantConcesZona.Text.Trim) & "', CODPV='" & txtMantConcesCod.Text.Replace("'", "''").Trim & "' WHERE IDPV='" & EscaparSql(Concesion) & "' AND IDCONCESION='" & EscaparSql(Concesion) & "' AND IDARMA='" & EscaparSql(Id_Am) & "' AND IDZONA='" & EscaparSql(Id_Zona) & "' AND IDUNICO='" & UserInfo.IdUnico & "'"
            WebDs.MyReader(sQuery, False, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)

            ' Grabar campos adicionales
            GrabarCamposAdicionales(constCONCESION, GC_Concesiones, UserInfo.Red, UserInfo.IdUnico, Id_Am, Id_Zona, txtMantConcesN.Text, "")

            ' The trimmed new number keys the coordinate updates below.
            IdCon = txtMantConcesN.Text.Trim
        End If

        ' This time is taken from the client clock for the last-modified label at the end. The
        ' table update on the next line uses the database server's getdate() instead.
        Dim Fecha As DateTime = Now
        ' Marks this user's maintenance record as modified, after both an insert and an edit.
        WebDs.MyReader("Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)

        ' The saved keys, name and address are kept in form-level fields after the editor is
        ' reset.
        IdArma = Id_Am
        IdZona = Id_Zona

        nomCon = txtMantConcesNombre.Text
        dirCon = txtMantConcesDireccion.Text

        ' Coordinates are copied from the territory table only when mapasMappoint is False.
        If UserInfo.mapasMappoint = False Then
            ' "top 1" takes a single row when several territory rows match the same province,
            ' municipality and postal code.
            Dim sqMap As String = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where " _
                          & " PROVINCIA='" & Replace(cmbMantConcesProvincia.Text, "'", "''") _
                          & "' AND " _
                          & " NMUNI='" & Replace(cmbMantConcesLocalidad.Text, "'", "''") _
                          & "' AND " _
                          & " CPOST='" & EscaparSql(cmbMantConcesCP.Text) & "'"

            Dim dsMap As New DataSet
            dsMap = WebDs.MyReader(sqMap, True, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)
            ' Columns come back in select order: column 0 is latitude and column 1 is longitude.
            ' Commas are turned into dots, so "1,5" is written as the SQL number 1.5.
            If dsMap.Tables("Table").Rows.Count > 0 Then

                sqMap = "UPDATE concesion_7 SET LONGITUD=" & Replace(dsMap.Tables("Table").Rows(0)(1), ",", ".") & ",LATITUD='" & Replace(dsMap.Tables("Table").Rows(0)(0), ",", ".") & "' WHERE IDCONCESION='" & EscaparSql(IdCon) & "' AND IDZONA='" & EscaparSql(Id_Zona) & "' AND IDUNICO='" & UserInfo.IdUnico & "' AND IDARMA='" & EscaparSql(Id_Am) & "'"

            End If
            WebDs.MyReader(sqMap, False, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)

            ' When UserInfo.PuntosVenta is False, the mirrored point of sale (IDPV = IDCONCESION =
            ' the saved number) gets the same coordinates. The row count check reuses the lookup
            ' result from above.
            If UserInfo.PuntosVenta = False AndAlso dsMap.Tables("Table").Rows.Count > 0 Then
                sqMap = "UPDATE puntosventa_7 SET LONGITUD=" & Replace(dsMap.Tables("Table").Rows(0)(1), ",", ".") & ",LATITUD='" & Replace(dsMap.Tables("Table").Rows(0)(0), ",", ".") & "' WHERE IDPV='" & EscaparSql(IdCon) & "' AND IDCONCESION='" & EscaparSql(IdCon) & "' AND IDZONA='" & EscaparSql(Id_Zona) & "' AND IDUNICO='" & UserInfo.IdUnico & "' AND IDARMA='" & EscaparSql(Id_Am) & "'"

                WebDs.MyReader(sqMap, False, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)
            End If
            Focus()
        End If

        ' Rebuilds the maintenance screen: groups are hidden, the area-manager, region and
        ' province lists are refilled, and the assignment lists and filter are emptied.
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

        ' Both grids are bound to one empty DataSet and their columns are cleared, so nothing from
        ' before the save stays on screen.
        Dim fDs As New DataSet
        grdMantenimiento.DataSource = fDs
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "

        grdAsignacion.DataSource = fDs
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
        ' Re-enables the zone box that CargarConcesion disabled, so the next save parses the zone
        ' from the list again.
        txtMantConcesZona.Enabled = True
        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        ' Shows the client time captured before the update, formatted as short date plus short
        ' time.
        lblDatoLastMod.Text = Fecha.ToShortDateString & " " & Fecha.ToShortTimeString
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' it's becomes it''s.
    ''' </summary>
    Private Shared Function EscaparSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Clears the concession editor. The province, locality and postal code combos get new empty
    ''' DataSets as their data sources, not just cleared text.
    ''' </summary>
    Private Sub LimpiarConcesion()
        GCMantConcesiones.Text = ""
        txtMantConcesZona.Text = ""
        txtMantConcesN.Text = ""
        txtMantConcesNombre.Text = ""
        txtMantConcesDireccion.Text = ""
        cmbMantConcesProvincia.Properties.DataSource = New DataSet
        cmbMantConcesLocalidad.Properties.DataSource = New DataSet
        cmbMantConcesCP.Properties.DataSource = New DataSet
        txtMantConcesTelefono.Text = ""
        txtMantConcesFax.Text = ""
        txtMantConcesMail.Text = ""
        txtMantConcesContacto.Text = ""
        txtMantConcesCod.Text = ""
    End Sub

    ''' <summary>
    ''' Applies the same reset to the point-of-sale editor: text boxes are emptied and its three
    ''' location combos get empty data sources.
    ''' </summary>
    Private Sub LimpiarPuntoVenta()
        GCMantpv.Text = ""
        txtMantPVZona.Text = ""
        txtMantPVConcesN.Text = ""
        txtMantPVN.Text = ""
        txtMantPVNombre.Text = ""
        txtMantPVDireccion.Text = ""
        cmbMantPVProvincia.Properties.DataSource = New DataSet
        cmbMantPVLocalidad.Properties.DataSource = New DataSet
        cmbMantPVCP.Properties.DataSource = New DataSet
        txtMantPVTel.Text = ""
        txtMantPVFax.Text = ""
        txtMantPVMail.Text = ""
        txtMantPVContacto.Text = ""
        txtMantPVCod.Text = ""
    End Sub

    ''' <summary>
    ''' The group is sized 1 x 1 before MostrarGrupo places it at 216, 5. frmRed5_Load calls this
    ''' and then hides the group again.
    ''' </summary>
    Private Sub VisualizarGrupoConcesiones()
        GC_Concesiones.Size = New Size(1, 1)
        MostrarGrupo(GC_Concesiones, 216, 5)
        GC_Concesiones.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the concession editor from the selected area-manager, zone and concession list items
    ''' and from the matching concession_7 row. Disabling the area-manager and zone boxes tells
    ''' btnMantConcesGuardarSinMapa_Click to read those IDs from the boxes.
    ''' </summary>
    Private Sub CargarConcesion()

        LimpiarConcesion()

        Dim Id_Am As String = Dev_lstMantAM.Items.Item(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items.Item(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        txtMantConcesAM.Text = Id_Am
        ' This disabled state is the flag the save handler checks before parsing the area-manager
        ' list.
        txtMantConcesAM.Enabled = False

        Dim Id_Zona As String = Dev_lstMantZonas.Items.Item(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items.Item(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)

        Dim Concesion As String = Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)

        ' star is the 0-based start of the name. For "7 | Centro", InStr gives 2, so star is 4 and
        ' del is 10 - 4 = 6, which yields "Centro".
        Dim star As Integer = InStr(Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2
        Dim del As Integer = Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - star
        Dim Name As String = Dev_lstMantConcesiones.Items.Item(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(star, del)

        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3 & ": " & Concesion & " - " & Name
        ' The box is enabled only while its text is set, then disabled again. The save handler
        ' reads the disabled state as "use this text".
        txtMantConcesZona.Enabled = True
        txtMantConcesZona.Text = Id_Zona
        txtMantConcesZona.Enabled = False

        txtMantConcesN.Text = Concesion
        txtMantConcesNombre.Text = Name

        ' The province combo is filled before its EditValue is assigned from the row below.
        RellenarComboProvincias()

        ' The filter uses the network, the user's IdUnico, the zone and the concession number.
        Dim query As String = "select * from concesion_7 where empresa='" & UserInfo.Red & "' and idunico='" & UserInfo.IdUnico & "' and idzona='" & EscaparSql(Id_Zona) & "' and idconcesion='" & EscaparSql(Concesion) & "'"
        Dim ds As New DataSet

        ds = WebDs.MyReader(query, True, "YOUR_WEBSERVICE_KEY", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            ' If several rows match, each one overwrites the fields and the values of the last one
            ' remain.
            For counter = 0 To ds.Tables("Table").Rows.Count - 1

                cmbMantConcesProvincia.EditValue = ds.Tables("Table").Rows(counter).Item(constPROVINCIA).ToString.Trim
                ' provincia, localidad and cp keep the loaded values in form-level fields
                ' alongside the combos.
                provincia = ds.Tables("Table").Rows(counter).Item(constPROVINCIA).ToString.Trim
                cmbMantConcesLocalidad.EditValue = ds.Tables("Table").Rows(counter).Item("MUNICIPIO").ToString.Trim
                localidad = ds.Tables("Table").Rows(counter).Item("MUNICIPIO").ToString.Trim
                txtMantConcesDireccion.Text = ds.Tables("Table").Rows(counter).Item("DIRECCION").ToString.Trim
                ' Postal codes are left-padded to five digits, so a stored 8001 shows as 08001. cp
                ' keeps the same padded value.
                cmbMantConcesCP.EditValue = ds.Tables("Table").Rows(counter).Item("CP").ToString.PadLeft(5, "0"c).Trim
                cp = ds.Tables("Table").Rows(counter).Item("CP").ToString.PadLeft(5, "0"c).Trim
                txtMantConcesTelefono.Text = ds.Tables("Table").Rows(counter).Item("TLFNO").ToString.Trim
                txtMantConcesFax.Text = ds.Tables("Table").Rows(counter).Item("FAX").ToString.Trim
                txtMantConcesMail.Text = ds.Tables("Table").Rows(counter).Item("EMAIL").ToString.Trim
                txtMantConcesContacto.Text = ds.Tables("Table").Rows(counter).Item("CONTACTO").ToString.Trim
                txtMantConcesCod.Text = ds.Tables("Table").Rows(counter).Item("CODCONCESION").ToString.Trim
                ' "1" checks the open-point box; anything else, including an empty value, clears
                ' it. This mirrors the "0"/"1" written on save.
                If ds.Tables("Table").Rows(counter).Item("OPEN_POINT").ToString.Trim.CompareTo("1") = 0 Then
                    checkOpenPoint.Checked = True
                Else
                    checkOpenPoint.Checked = False
                End If

            Next
        End If

        ' Extra fields for this concession are loaded last, keyed by network, user, area manager,
        ' zone and concession.
        CargarAdicionalesConcesion_7(UserInfo.Red, UserInfo.IdUnico, Id_Am, Id_Zona, Concesion)
    End Sub
End Class
End Namespace
