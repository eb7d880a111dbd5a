Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Model
Imports Nevron.UI.WinForm.Controls
Imports Nevron.Chart
Imports System.Security.Cryptography

Imports PELRAVEL_Base

Namespace SIMMIX_RED

    Partial Public Class frmRed5
        Inherits XtraForm

#Region "Mantenimiento: Utilidades"

        ''' <summary>
        ''' Plays a collapse animation on the group by lowering its Height one pixel per pass and
        ''' repainting, then hides it and puts the height back so the next time it is shown it opens
        ''' at full size. The parameter is late-bound, so any control passed in must expose Height,
        ''' Visible and Update at run time.
        ''' </summary>
        Private Sub OcultarGrupo(ByVal MyGb As Object)
            Dim contador As Long
            ' The starting height is kept here because the loop below drives Height down to 0.
            contador = MyGb.Height
            MyGb.Visible = True
            Do
                MyGb.Height = MyGb.Height - 1
                ' Repainting both the group and the form on each step makes the shrinking visible;
                ' without these calls the group would just vanish at the end.
                MyGb.Update()
                Me.Update()
            Loop Until MyGb.Height = 0
            MyGb.Visible = False
            ' Restoring the height only after Visible is False keeps the jump back to full size
            ' from being drawn.
            MyGb.Height = contador
            accionGrupo = "" 'ocultar los dos a la vez
            ' Every call also returns to the "Dev_Mantenimiento" page and hides Dev_Pb, so hiding
            ' any one group resets the maintenance view.
            CambiarPagina("Dev_Mantenimiento")
            Dev_Pb.Visible = False
        End Sub

        ''' <summary>
        ''' Collapses each maintenance group that is currently visible, one after another, each with
        ''' its own animation. The page switch and the reset of accionGrupo inside OcultarGrupo
        ''' therefore happen once per visible group. The grid is hidden at once, with no animation.
        ''' </summary>
        Private Sub OcultarGruposMantenimiento()
            If GC_Exp_Imp.Visible = True Then
                OcultarGrupo(GC_Exp_Imp)
            End If
            If GC_AM.Visible = True Then
                OcultarGrupo(GC_AM)
            End If
            If GC_Zonas.Visible = True Then
                OcultarGrupo(GC_Zonas)
            End If
            If GC_Concesiones.Visible = True Then
                OcultarGrupo(GC_Concesiones)
            End If
            If GC_PV.Visible = True Then
                OcultarGrupo(GC_PV)
            End If
            If GC_Regiones.Visible = True Then
                OcultarGrupo(GC_Regiones)
            End If

            If grdMantenimiento.Visible = True Then
                grdMantenimiento.Visible = False
            End If

        End Sub

#End Region

#Region "Zonas"

        ''' <summary>
        ''' Opens the zona form in insert mode. The new zona is tied to the item selected in
        ''' Dev_lstMantAM, and btnMantZonaAceptar later writes it.
        ''' </summary>
        Private Sub zonasInsertar2_ItemClick(sender As Object, e As NavElementEventArgs) Handles zonasInsertar2.ElementClick
            LimpiarZona()
            GC_Zonas.Text = "Insertar " & UserInfo.nivelesRed.Nivel2 & "..."
            ' Without a selected item there is no IDARMA for the new row, so the handler
            ' re-enables the maintenance controls and stops before any list is locked.
            If Dev_lstMantAM.SelectedItems.Count < 1 Then
                XtraMessageBox.Show("Primero debe seleccionar un " & UserInfo.nivelesRed.Nivel1 & " de la " & UserInfo.nivelesRed.Nivel2 & " que quiere insertar.", "Simmix", MessageBoxButtons.OK)
                HabilitarControles(constTabMANTENIMIENTO, True)
                Exit Sub
            Else
                ' Items have the form "code | name", so the code is the text before " | ". For "03
                ' | Norte", InStr returns 3 (1-based), and Substring(0, 2) gives "03".
                Dim MyAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
                txtMantZonaAM.Text = MyAM
                txtMantZonaAM.Enabled = False
            End If
            grdMantenimiento.Visible = False

            Dim x1 As Integer
            ' Every zona is deselected before the list is disabled. The code's own comment ties
            ' this to later loading in the browse lists.
            For x1 = 0 To Dev_lstMantZonas.Items.Count - 1 'si no se hace esto falla el cargar en los browse
                Dev_lstMantZonas.SetSelected(x1, False)
            Next
            ' The zona, concesiones, PV, regiones and provincias lists are cleared or disabled
            ' while the form is open, so the selection cannot change under the pending insert.
            ' btnMantZonaAceptar re-enables only Dev_lstMantAM; the other lists are rebuilt by the
            ' Rellenar calls there.
            Dev_lstMantZonas.Enabled = False

            Dev_lstMantConcesiones.Items.Clear()
            GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
            Dev_lstMantConcesiones.Enabled = False

            Dev_lstMantPV.Items.Clear()
            GCMantpv.Text = UserInfo.nivelesRed.Nivel4
            Dev_lstMantPV.Enabled = False

            Dim x As Integer
            For x = 0 To Dev_lstMantRegiones.Items.Count - 1 'si no se hace esto falla el cargar en los browse
                Dev_lstMantRegiones.SetSelected(x, False)
            Next
            Dev_lstMantRegiones.Enabled = False

            Dev_lstMantProvincias.Items.Clear()
            GCMantProvincias.Text = "Provincias"
            Dev_lstMantProvincias.Enabled = False


            GC_Zonas.Visible = True
            MostrarGrupo(GC_Zonas, 216, 5)
            ' accionGrupo is what makes btnMantZonaAceptar take its insert branch. It stays set
            ' until a group is hidden through OcultarGrupo.
            accionGrupo = constAccionInsertar
            TileNavPane1.HideDropDownWindow()
        End Sub

        ''' <summary>
        ''' Opens the zona form in edit mode for exactly one selected zona. The selected item must
        ''' stay selected, because btnMantZonaAceptar reads the old number from it to build its
        ''' WHERE clause.
        ''' </summary>
        Private Sub zonasEditar2_ItemClick(sender As Object, e As NavElementEventArgs) Handles zonasEditar2.ElementClick
            If Dev_lstMantZonas.SelectedItems.Count <> 1 Then
                XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel2 & " que quiere editar.", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            Else
                Dim MyItemNumber As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
                ' This compares a String with an Integer, so VB converts the text to a number
                ' first. A zero-padded "099" from RellenarZonas still matches 99, and the reserved
                ' zona can never be opened for editing.
                If MyItemNumber = 99 Then
                    XtraMessageBox.Show("La " & UserInfo.nivelesRed.Nivel2 & " " & Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString & " no se puede editar.", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If

                ' An item must also be selected in Dev_lstMantAM, because CargarZona reads that
                ' list's selection with no check of its own.
                If Dev_lstMantAM.SelectedItems.Count < 1 Then
                    XtraMessageBox.Show("Primero debe seleccionar el " & UserInfo.nivelesRed.Nivel1 & " de la " & UserInfo.nivelesRed.Nivel2 & " zona que quiere editar.", "Simmix", MessageBoxButtons.OK)
                    HabilitarControles(constTabMANTENIMIENTO, True)
                    Exit Sub
                Else
                    Dim MyAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
                    txtMantZonaAM.Text = MyAM
                    txtMantZonaAM.Enabled = False
                    GC_Zonas.Text = UserInfo.nivelesRed.Nivel2 & ": " & MyItemNumber
                    ' CargarZona clears the three text boxes and then fills them again from both
                    ' selections. It overwrites the AM code set just above with the same value.
                    CargarZona()
                End If
                grdMantenimiento.Visible = False
                Dev_lstMantZonas.Enabled = False
                Dev_lstMantConcesiones.Enabled = False
                Dev_lstMantPV.Enabled = False
                Dev_lstMantRegiones.Enabled = False
                Dev_lstMantProvincias.Enabled = False
                GC_Zonas.Visible = True
                ' A fixed size is set before the group is shown, so an earlier collapse or resize
                ' does not change how the edit form looks.
                GC_Zonas.Size = New Size(348, 205)
                MostrarGrupo(GC_Zonas, 216, 5)
                accionGrupo = constAccionEditar
                TileNavPane1.HideDropDownWindow()
            End If
        End Sub

        ''' <summary>
        ''' Deletes the selected zona after confirmation. Its red_7 rows move to the reserved 99
        ''' assignment and are merged with the rows already there, its zona_7 row is deleted, and
        ''' the user's last-modification stamp is updated.
        ''' </summary>
        Private Sub zonasBorrar2_ItemClick(sender As Object, e As NavElementEventArgs) Handles zonasBorrar2.ElementClick
            If Dev_lstMantZonas.SelectedItems.Count <> 1 Then
                XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel2 & " que quiere borrar.", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            Else
                Cursor.Current = Cursors.WaitCursor
                Dim MyItemNumber As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
                ' The name is the text after " | ". For "03 | Norte" (length 10), InStr is 3, the
                ' start is 5 and the length is 10 - 3 - 2 = 5, which gives "Norte".
                Dim MyZonaName As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") + 2, Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Length - InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 2)
                ' The reserved 99 zona is the target the deleted territory moves to, so it cannot
                ' be deleted itself. The comparison is numeric, as in the edit handler.
                If MyItemNumber = 99 Then
                    XtraMessageBox.Show("La " & UserInfo.nivelesRed.Nivel2 & " " & Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString & " no se puede borrar.", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If

                If Dev_lstMantAM.SelectedItems.Count < 1 Then
                    XtraMessageBox.Show("Primero debe seleccionar el " & UserInfo.nivelesRed.Nivel1 & " de la " & UserInfo.nivelesRed.Nivel2 & " que quiere insertar.", "Simmix", MessageBoxButtons.OK)
                    HabilitarControles(constTabMANTENIMIENTO, True)
                    Exit Sub
                End If
                Dim MyAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
                txtMantZonaAM.Text = MyAM
                txtMantZonaAM.Enabled = False
                ' The time is taken before the confirmation dialog, so the label shows when the
                ' delete was started, not when the server finished.
                Dim myDate As Date = Now
                Dim Resultado As DialogResult = XtraMessageBox.Show("Esta acción borrará la " & UserInfo.nivelesRed.Nivel2 & " seleccionada y todas sus " & UserInfo.nivelesRed.Nivel3 & ".El Territorio afectado pasará a la " & UserInfo.nivelesRed.Nivel2 & ": '99 - Sin Terr. Asignado'." & _
                                                                    "¿Está seguro que quiere continuar?", "Borrar la " & UserInfo.nivelesRed.Nivel2 & ": " & MyZonaName, MessageBoxButtons.YesNo)

                If Resultado = DialogResult.Yes Then 'Si
                    Dim IDUnico As String = Declaraciones.UserInfo.IdUnico

                    Dim MySql3 As String
                    Dim DsSql3 As DataSet


                    ' The order of the batch matters. The zona's rows are copied to #a and the
                    ' existing IDARMA=99 rows to #b before either set is deleted from red_7. #a is
                    ' then relabelled 99/99/999/9999, and the union is re-inserted.
                    MySql3 = "SELECT * into #a from red_7 " & _
                             "WHERE IDARMA=" & MyAM & " AND IDZONA=" & MyItemNumber & " AND IDUNICO='" & IDUnico & "' "
                    MySql3 = MySql3 & " SELECT * into #b from red_7 " & _
                                      "WHERE IDARMA=99 AND IDUNICO='" & IDUnico & "' "
                    MySql3 = MySql3 & "UPDATE #a SET " & _
              "IDARMA=99, " & _
              "IDZONA=99, " & _
              "IDCONCESION=999, " & _
              "IDPV=9999 "

                    'borrar las filas de red del AM_Z borrado
                    MySql3 = MySql3 & "DELETE FROM red_7 " & _
              "WHERE IDARMA=" & MyAM & " AND IDZONA=" & MyItemNumber & " AND IDUNICO='" & IDUnico & "' "
                    ' This removes the old 99 rows as well, so the grouped insert below can write
                    ' them back merged with the moved rows instead of leaving them duplicated.
                    MySql3 = MySql3 & "DELETE FROM red_7 " & _
      "WHERE IDARMA=99 AND IDUNICO='" & IDUnico & "' "

                    ' Grouping on every key column and summing SPLIT joins a moved row with an
                    ' existing 99 row that has the same keys. For example, SPLIT 0.4 from #a and
                    ' 0.6 from #b become one row with SPLIT 1.0. The INSERT has no column list, so
                    ' the SELECT order must match red_7's column order, with IDARMA last.
                    MySql3 = MySql3 & "INSERT INTO red_7 SELECT [IDUNICO], " & _
                    "[EMPRESA], " & _
                    "[IDZONA], " & _
                    "[IDCONCESION], " & _
                    "[IDPROV], " & _
                    "[NMUNI], " & _
                    "[CPOST], " & _
                    "[IDPV], " & _
                    "SUM([SPLIT]) as SPLIT,IDARMA  " & _
                    "from  " & _
                            "(select * from #a " & _
                                 "UNION ALL " & _
                             "select * from #b)  a " & _
                    "GROUP BY [IDUNICO], " & _
                    "[EMPRESA], " & _
                    "[IDZONA], " & _
                    "[IDCONCESION], " & _
                    "[IDPROV], " & _
                    "[NMUNI], " & _
                    "[CPOST], " & _
                    "[IDPV], IDARMA "

                    ' The zona_7 row is deleted last, after its territory has been moved to the 99
                    ' assignment.
                    MySql3 = MySql3 & "DELETE FROM zona_7 " & _
              "WHERE IDARMA=" & MyAM & " AND IDZONA=" & MyItemNumber & " AND IDUNICO='" & IDUnico & "' "

                    ' All the statements go to the server as one string, so #a and #b, created
                    ' earlier in the same batch, still exist for the statements that use them.
                    DsSql3 = WebDs.MyReader(MySql3, False, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)

                    Dim MySql6 As String
                    Dim dsSql6 As DataSet
                    ' This stamps the user's Redes_Mantenimiento row with the server time, while
                    ' the label below shows the local time captured earlier.
                    MySql6 = "Update Redes_Mantenimiento set " & _
                        "ULTIMA_MOD = getdate() where ID_USER = '" & IDUnico & "' "
                    dsSql6 = WebDs.MyReader(MySql6, False, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)

                Else
                    ' Choosing No leaves the data unchanged and only restores the cursor.
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
                ' The lists are rebuilt from the database so the deleted zona disappears and the
                ' moved territory shows under 99. The dependent lists and the filter are emptied.
                RellenarAreasManager()
                RellenarRegiones()
                RellenarProvinciasAsignacion()
                Dev_lstMantProvincias.Items.Clear()
                GCMantProvincias.Text = ""
                Dev_lstAsigMunicipios.Items.Clear()
                Dev_lstAsigCPs.Items.Clear()
                txtAsigFiltro.Text = ""
                Dim dsGrid As DataSet
                dsGrid = New DataSet()
                ' Binding an empty DataSet and clearing the columns blanks both grids, so no data
                ' from before the delete stays on screen. The same empty DataSet serves both
                ' grids.
                grdMantenimiento.DataSource = dsGrid
                gvMantenimiento.Columns.Clear()
                gvMantenimiento.ViewCaption = " "
                'grid de asignación
                grdAsignacion.DataSource = dsGrid
                gvAsignacion.Columns.Clear()
                gvAsignacion.ViewCaption = " "
                lblLastMod.Visible = True
                lblDatoLastMod.Visible = True
                lblDatoLastMod.Text = myDate.ToShortDateString & " " & myDate.ToShortTimeString

                TileNavPane1.HideDropDownWindow()
                Cursor.Current = Cursors.Default
            End If
        End Sub

        ''' <summary>
        ''' Saves the zona form, and what it does depends on accionGrupo. For insert, it adds a
        ''' zona_7 row. For edit, it renumbers or renames the selected row. Either way, it then
        ''' stamps the last modification, collapses the groups and reloads the lists.
        ''' </summary>
        Private Sub btnMantZonaAceptar_Click(sender As Object, e As EventArgs) Handles btnMantZonaAceptar.Click
            Dim Empresa As String = Declaraciones.UserInfo.Red
            Dim IDUnico As String = Declaraciones.UserInfo.IdUnico
            ' The number must be present, numeric and not 99 before any query runs, because 99 is
            ' kept for the unassigned territory that deletes move rows into.
            If txtMantZonaN.Text = "" Or txtMantZonaNombre.Text = "" Then
                XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If
            If Not IsNumeric(txtMantZonaN.Text) Then
                XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            ElseIf txtMantZonaN.Text = "99" Then
                XtraMessageBox.Show("El ID 99 está reservado para el territorio sin asignar, elija otro ID.", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If
            Cursor.Current = Cursors.WaitCursor
            txtMantZonaN.Text = Replace(txtMantZonaN.Text, "'", ",")

            'INSERT UPDATE DE LA TABLA
            Dim dsIns As DataSet
            Dim Mysql As String
            ' A new row is written only if no zona_7 row already has the same AM, number, empresa
            ' and IdUnico. The name's apostrophes are doubled so the SQL string literal stays well
            ' formed.
            If accionGrupo = constAccionInsertar Then
                Mysql = "select * from zona_7 " & _
                                                "where " & _
                                                "IDARMA='" & txtMantZonaAM.Text & "' and " & _
                                                "IdZona='" & txtMantZonaN.Text & "' AND " & _
                                                "EMPRESA='" & Empresa & "' AND " & _
                                                "IDUNICO='" & IDUnico & "'"

                Dim zonas As New DataSet
                zonas = WebDs.MyReader(Mysql, True, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)

                If zonas.Tables("Table").Rows.Count > 0 Then
                    XtraMessageBox.Show("Ya existe en Nº:" & txtMantZonaN.Text & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                Else
                    Mysql = "INSERT INTO zona_7 (IDUNICO,EMPRESA,IDZONA,NOMBRE,IDARMA) " & _
                   "VALUES ('" & IDUnico & "','" & Empresa & "','" & txtMantZonaN.Text & "','" & Replace(txtMantZonaNombre.Text, "'", "''") & "','" & txtMantZonaAM.Text & "') "
                    dsIns = WebDs.MyReader(Mysql, False, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)
                End If

            End If
            If accionGrupo = constAccionEditar Then
                ' The old number comes from the still-selected list item. It keeps any zero
                ' padding from RellenarZonas, for example "03".
                Dim myItem As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
                ' Val compares the numbers, so "3" against "03" counts as unchanged and skips the
                ' duplicate check. The check runs only when the number actually changes, because
                ' the row would otherwise find itself.
                If Val(txtMantZonaN.Text.Trim) <> Val(myItem) Then
                    Mysql = "select * from zona_7 " & _
                                                    "where " & _
                                                    "IDARMA='" & txtMantZonaAM.Text.Trim & "' and " & _
                                                    "IdZona='" & txtMantZonaN.Text.Trim & "' AND " & _
                                                    "EMPRESA='" & Empresa.Trim & "' AND " & _
                                                    "IDUNICO='" & IDUnico.Trim & "'"
                    Dim zonasExistentes As DataSet = WebDs.MyReader(Mysql, True, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)
                    If zonasExistentes.Tables("Table").Rows.Count > 0 Then
                        XtraMessageBox.Show("Ya existe en Nº:" & txtMantZonaN.Text & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                End If
                ' The WHERE clause finds the row by its old number, and the SET clause writes the
                ' new number and name in a single statement.
                Mysql = "UPDATE zona_7 SET " & _
                                "IDZONA='" & txtMantZonaN.Text.Trim & "' ," & _
                                "NOMBRE='" & Replace(txtMantZonaNombre.Text.Trim, "'", "''") & "' " & _
                            "WHERE  " & _
                                "IDZONA='" & myItem & "' and " & _
                                "IDARMA='" & txtMantZonaAM.Text.Trim & "'  AND " & _
                                "EMPRESA='" & Empresa.Trim & "' AND " & _
                                "IDUNICO='" & IDUnico.Trim & "' "

                dsIns = WebDs.MyReader(Mysql, False, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)
            End If
            Dim myDate As Date = Now
            Dim MySql3 As String
            Dim DsSql3 As DataSet
            MySql3 = "Update Redes_Mantenimiento set " & _
                "ULTIMA_MOD = getdate() where ID_USER = '" & IDUnico & "' "
            DsSql3 = WebDs.MyReader(MySql3, False, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)
            ' Collapsing the groups also clears accionGrupo, so clicking the button again
            ' afterwards runs neither the insert nor the edit branch.
            OcultarGruposMantenimiento()
            RellenarAreasManager()
            ' Dev_lstMantAM is the only list re-enabled here; the other lists locked by the insert
            ' and edit handlers are refilled by the Rellenar calls.
            Dev_lstMantAM.Enabled = True
            RellenarRegiones()
            RellenarProvinciasAsignacion()
            Dev_lstMantProvincias.Items.Clear()
            GCMantProvincias.Text = ""
            Dev_lstAsigMunicipios.Items.Clear()
            Dev_lstAsigCPs.Items.Clear()
            txtAsigFiltro.Text = ""
            'pestañas En mantenimiento
            HabilitarControles(constTabMANTENIMIENTO, True)

            Dim dsGrid As DataSet
            dsGrid = New DataSet()
            grdMantenimiento.DataSource = dsGrid
            gvMantenimiento.Columns.Clear()
            gvMantenimiento.ViewCaption = " "
            'grid de asignación
            grdAsignacion.DataSource = dsGrid
            gvAsignacion.Columns.Clear()
            gvAsignacion.ViewCaption = " "
            lblLastMod.Visible = True
            lblDatoLastMod.Visible = True
            lblDatoLastMod.Text = myDate.ToShortDateString & " " & myDate.ToShortTimeString
            Cursor.Current = Cursors.Default
        End Sub

        ''' <summary>
        ''' Fills the zona form from the current selections, splitting each "code | name" item at "
        ''' | ". It acts only when a zona is selected, and it also reads Dev_lstMantAM's selection,
        ''' so the caller must make sure an item is selected there as well.
        ''' </summary>
        Private Sub CargarZona()
            If Dev_lstMantZonas.SelectedIndex >= 0 Then
                LimpiarZona()
                Dim Myam As String

                Myam = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
                Dim Myzona As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
                ' The name starts 2 characters after InStr's 1-based position, which is the first
                ' character after " | ". For "03 | Norte", the start is 5 and the length is 10 - 5
                ' = 5.
                Dim MyzonaBEGIN As Integer = InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") + 2
                Dim Myzonalength As Integer = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Length - MyzonaBEGIN
                Dim myZonaNombre As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(MyzonaBEGIN, Myzonalength)
                GC_Zonas.Text = UserInfo.nivelesRed.Nivel2 & ": " & Myzona
                txtMantZonaAM.Text = Myam
                txtMantZonaN.Text = Myzona
                txtMantZonaNombre.Text = myZonaNombre
            End If
        End Sub

        ''' <summary>
        ''' Same parsing as CargarZona, applied to Dev_lstMantAM. It fills the GC_AM form with the
        ''' code and name of the selected item.
        ''' </summary>
        Private Sub CargarAreaManager()
            If Dev_lstMantAM.SelectedIndex >= 0 Then
                LimpiarAreaManager()
                Dim Myam As String
                Myam = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
                Dim MyamBEGIN As Integer = InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") + 2

                Dim Myamlength As Integer = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Length - MyamBEGIN
                Dim MyamNombre As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(MyamBEGIN, Myamlength)
                GC_AM.Text = UserInfo.nivelesRed.Nivel1 & ": " & Myam
                txtMantAMN.Text = Myam
                txtMantAMNombre.Text = MyamNombre
            End If
        End Sub

        Private Sub LimpiarZona()
            txtMantZonaN.Text = ""
            txtMantZonaNombre.Text = ""
            txtMantZonaAM.Text = ""
        End Sub

        Private Sub LimpiarAreaManager()
            txtMantAMN.Text = ""
            txtMantAMNombre.Text = ""
        End Sub

        ''' <summary>
        ''' Reloads the zona list for the items selected in Dev_lstMantAM and clears the concesiones
        ''' and PV lists below it. Codes are padded with zeros to a common width, so items look like
        ''' "03 | Norte" and line up.
        ''' </summary>
        Private Sub RellenarZonas()
            Dim MySql As String
            Dim DsSql As DataSet
            Dim MyAreaManager As String = ""
            Dim MyAreasManagers As New List(Of String)

            ' GetList fills MyAreaManager, which is placed inside the IN (...) clauses of both
            ' queries below.
            GetList(Dev_lstMantAM, MyAreaManager, MyAreasManagers)
            Dev_lstMantZonas.Items.Clear()
            Dev_lstMantConcesiones.Items.Clear()
            Dev_lstMantPV.Items.Clear()
            Dim resultado As Integer = 0
            Dim Longitud As String = ""

            ' The longest IDZONA among the matching rows sets the padding width. When no rows
            ' match, MAX returns NULL, which ToString turns into "", and the width then falls back
            ' to 2.
            MySql = "SELECT max(len(IDZONA)) FROM zona_7 WHERE EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "' and IDARMA in (" & MyAreaManager & ")"

            DsSql = New DataSet
            DsSql = PELRAVEL_Base.WebDs.MyReader(MySql, True, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)

            If DsSql.Tables("Table").Rows.Count > 0 Then
                ' The aggregate returns a single row, so this loop runs once. The string value is
                ' converted to Integer when it is assigned.
                For n As Integer = 0 To DsSql.Tables("Table").Rows.Count - 1
                    If Not DsSql.Tables("Table").Rows(n).Item(0).ToString = "" Then
                        resultado = DsSql.Tables("Table").Rows(n).Item(0).ToString
                    Else : resultado = 2
                    End If
                Next
            End If

            ' A string of zeros of the chosen width is built; a width of 2 gives "00".
            Longitud = ""
            For c As Integer = 0 To resultado - 1
                Longitud = Longitud & "0"
            Next

            ' RIGHT(zeros + IDZONA, width) left-pads each code. With width 2 and IDZONA 3,
            ' RIGHT('003', 2) gives "03". The order comes from IDZONA itself, not from the padded
            ' text.
            MySql = "SELECT RIGHT('" & Longitud & "'+cast(IDZONA AS varchar)," & resultado & "),NOMBRE FROM zona_7 WHERE EMPRESA='" & UserInfo.Red & "' " & " AND IDUNICO='" & UserInfo.IdUnico & "' and IDARMA in (" & MyAreaManager & ")" & " ORDER BY IDZONA"
            DsSql.Tables.Clear()
            DsSql = PELRAVEL_Base.WebDs.MyReader(MySql, True, "<DB_KEY>", "Table", Declaraciones.UserInfo.DataBase)
            If DsSql.Tables("Table").Rows.Count > 0 Then
                For n As Integer = 0 To DsSql.Tables("Table").Rows.Count - 1
                    Dev_lstMantZonas.Items.Add(DsSql.Tables("Table").Rows(n).Item(0) & " | " & DsSql.Tables("Table").Rows(n).Item(1))
                Next
            End If

            Dev_lstMantZonas.SetSelected(0, False)
            ' The group captions are reset to the configured level names, because the delete
            ' handler and the insert handler can change or clear them.
            GCMantZonas.Text = UserInfo.nivelesRed.Nivel2
            GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
            GCMantpv.Text = UserInfo.nivelesRed.Nivel4
        End Sub

#End Region

    End Class

End Namespace
