Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors.XtraMessageBox
Imports PELRAVEL_Base

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Opens the shared edit panel in insert-segment mode; the Tag value set here is what
    ''' Dev_BtnUpdate_Click branches on later, and the list, tab and other controls stay disabled
    ''' until Dev_BtnCancelar_Click or a validation failure calls HabilitarControles(True).
    ''' </summary>
    Private Sub segInsertar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles segInsertar.ElementClick
        HabilitarControles(False)
        Dev_BtnUpdate.Tag = 1   'Insertar segmento
        Dev_Gb1.Visible = True
        Dev_Gb2.Visible = False
        Dev_DockTab.Visible = False
        Dev_Gb1.Text = "Insertar Segmento"
        MostrarGrupo(Dev_Gb1, 80, 12)
        Dev_TxtN.Focus()
        tnpMenu.HideDropDownWindow()
    End Sub
    ''' <summary>
    ''' Fills the edit panel with the number and name of the single selected segment so that
    ''' Dev_BtnUpdate_Click can rename or renumber it.
    ''' </summary>
    Private Sub segEditar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles segEditar.ElementClick
        Dim J As Integer
        Dim miSegmento, miNSegmento As String

        ' Exactly one selected item is required, because the rest of the method reads
        ' SelectedItem, which holds only one entry.
        If Dev_lstSegmento.SelectedItems.Count <> 1 Then
            MessageBox.Show("Debe seleccionar un Segmento para poder editarlo.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The two characters from index 1 are compared with the integer 99, so the text is
        ' converted to a number first; text that does not convert throws here, and this handler
        ' has no Try.
        If Dev_lstSegmento.SelectedItem.ToString.Substring(1, 2) = 99 Then
            MessageBox.Show("El(Segmento) '#### - Sin Segmento' no se puede editar.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        HabilitarControles(False)
        Dev_BtnUpdate.Tag = 2   'Editar segmento
        Dev_Gb1.Visible = True
        Dev_Gb2.Visible = False
        Dev_DockTab.Visible = False
        Dev_Gb1.Text = "Editar Segmento"
        MostrarGrupo(Dev_Gb1, 80, 12)

        'Cargo los datos en el formulario
        J = InStr(1, Dev_lstSegmento.SelectedItem.ToString, " | ") + 2
        ' For "05 | ABC", InStr returns 3 and J is 5, so Remove(2, 6) keeps "05" and Remove(0, 5)
        ' leaves "ABC"; the number keeps its leading zero, which IsNumeric still accepts on
        ' update.
        miSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(J - 3, Dev_lstSegmento.SelectedItem.ToString.Length - (J - 3))
        miNSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(0, J)
        Dev_TxtN.Text = miSegmento
        Dev_TxtNombre.Text = miNSegmento
        tnpMenu.HideDropDownWindow()
    End Sub
    ''' <summary>
    ''' Deletes the selected segment and its sub-segments, first moving every SEG_ID row that
    ''' pointed at it to the "####" placeholder.
    ''' </summary>
    Private Sub segBorrar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles segBorrar.ElementClick
        Dim J, Mens As Integer
        Dim miSegmento, miNSegmento As String

        If Dev_lstSegmento.SelectedItems.Count <> 1 Then
            MessageBox.Show("Debe seleccionar un Segmento para poder borrarlo.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Dev_lstSegmento.SelectedItem.ToString.Substring(1, 2) = 99 Then
            MessageBox.Show("El(Segmento) '#### - Sin Segmento' no se puede borrar.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' DefaultButton2 makes No the default answer, so pressing Enter cancels; with YesNo
        ' buttons, only Yes gets past the check below.
        Mens = MsgBox("    Esta acción borrará el Segmento seleccionado y todos sus Subsegmentos." & vbCrLf & _
                      "Las versiones afectadas pasarán al Segmento: '#### - Sin Segmento'." & vbCrLf & vbCrLf & _
                      "¿Está seguro que quiere continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Simmix")
        If Mens <> vbNo Then
            J = InStr(1, Dev_lstSegmento.SelectedItem.ToString, " | ") + 2
            miSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(J - 3, Dev_lstSegmento.SelectedItem.ToString.Length - (J - 3))
            ' The segment is identified by its name with apostrophes doubled, because the SEG
            ' column holds the name, as the INSERT in Dev_BtnUpdate_Click shows.
            miNSegmento = Replace(Dev_lstSegmento.SelectedItem.ToString.Remove(0, J), "'", "''")

            ' The SEG_ID rows are reassigned before the SUBSEG and SEG rows are deleted, so no
            ' assignment is left pointing at a name that is about to disappear.
            MyReader("UPDATE SEG_ID SET SEG='" & "####" & "',SUBSEG='" & "####" & "' WHERE SEG='" & miNSegmento & "' and  SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            MyReader("DELETE FROM SUBSEG WHERE SEG='" & miNSegmento & "' AND SUBSEG.ID_SEG=" & UserInfo.idSeg & " AND SUBSEG.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            MyReader("DELETE FROM SEG WHERE SEG='" & miNSegmento & "' AND SEG.ID_SEG=" & UserInfo.idSeg & "  AND SEG.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            ' GCMercado_Click rebuilds the segment list from the database, which also drops the
            ' deleted entry, and it clears the market, segment and sub-segment selections.
            GCMercado_Click(sender, e)
            tnpMenu.HideDropDownWindow()
        End If
    End Sub
    ''' <summary>
    ''' Only checks that a parent segment is selected; Dev_BtnUpdate_Click reads that selection
    ''' again when it saves, so it must still be the same when the user presses the update button.
    ''' </summary>
    Private Sub subsegInsertar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles subsegInsertar.ElementClick
        If Dev_lstSegmento.SelectedItems.Count <> 1 Then
            MessageBox.Show("Debe elegir un Segmento dónde crear el Subsegmento.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        HabilitarControles(False)
        Dev_BtnUpdate.Tag = 3   'Insertar SubSegmento
        Dev_Gb1.Text = "Insertar Subsegmento"
        Dev_Gb1.Visible = True
        Dev_Gb2.Visible = False
        Dev_DockTab.Visible = False
        MostrarGrupo(Dev_Gb1, 80, 12)
        Dev_TxtN.Focus()
        tnpMenu.HideDropDownWindow()
    End Sub
    ''' <summary>
    ''' Loads the selected sub-segment into the same text boxes used for segments; mode 4 tells
    ''' Dev_BtnUpdate_Click to write to SUBSEG instead of SEG.
    ''' </summary>
    Private Sub subsegEditar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles subsegEditar.ElementClick
        Dim J As Integer
        Dim miSubSegmento, miNSubSegmento As String

        If Dev_lstSubSegmento.SelectedItems.Count <> 1 Then
            MessageBox.Show("Debe seleccionar un SubSegmento para poder editarlo.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Dev_lstSubSegmento.SelectedItem.ToString.Substring(1, 2) = 99 Then
            MessageBox.Show("El(SubSegmento) '#### - Sin SubSegmento' no se puede editar.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        HabilitarControles(False)
        Dev_BtnUpdate.Tag = 4   'Editar SubSegmento
        Dev_Gb1.Text = "Editar Subsegmento"
        Dev_Gb1.Visible = True
        Dev_Gb2.Visible = False
        Dev_DockTab.Visible = False
        MostrarGrupo(Dev_Gb1, 80, 12)

        'Cargo los datos en el formulario
        J = InStr(1, Dev_lstSubSegmento.SelectedItem.ToString, " | ") + 2
        ' Splits the item text exactly as segEditar_ItemClick does, so "12 | XYZ" gives "12" and
        ' "XYZ".
        miSubSegmento = Dev_lstSubSegmento.SelectedItem.ToString.Remove(J - 3, Dev_lstSubSegmento.SelectedItem.ToString.Length - (J - 3))
        miNSubSegmento = Dev_lstSubSegmento.SelectedItem.ToString.Remove(0, J)
        Dev_TxtN.Text = miSubSegmento
        Dev_TxtNombre.Text = miNSubSegmento
        tnpMenu.HideDropDownWindow()
    End Sub
    ''' <summary>
    ''' Deletes one sub-segment of the selected segment after moving its SEG_ID rows to the "####"
    ''' sub-segment; the segment itself is kept.
    ''' </summary>
    Private Sub subsegBorrar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles subsegBorrar.ElementClick
        Dim J, Mens As Integer
        Dim miSegmento, miNSegmento, miSubSegmento, miNSubSegmento As String

        If Dev_lstSubSegmento.SelectedItems.Count <> 1 Then
            MessageBox.Show("Debe seleccionar un SubSegmento para poder borrarlo.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Dev_lstSubSegmento.SelectedItem.ToString.Substring(1, 2) = 99 Then
            MessageBox.Show("El(SubSegmento) '#### - Sin SubSegmento' no se puede borrar.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Mens = MsgBox("    Esta acción borrará el SubSegmento seleccionado." & vbCrLf & _
                      "Las versiones afectadas pasarán al SubSegmento: '#### - Sin SubSegmento'." & vbCrLf & vbCrLf & _
                      "¿Está seguro que quiere continuar?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Simmix")

        If Mens <> vbNo Then
            'Borro los Subsegmento en VERSIONES y SUBSEGMENTO
            J = InStr(1, Dev_lstSegmento.SelectedItem.ToString, " | ") + 2
            miSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(J - 3, Dev_lstSegmento.SelectedItem.ToString.Length - (J - 3))
            miNSegmento = Replace(Dev_lstSegmento.SelectedItem.ToString.Remove(0, J), "'", "''")
            J = InStr(1, Dev_lstSubSegmento.SelectedItem.ToString, " | ") + 2
            miSubSegmento = Dev_lstSubSegmento.SelectedItem.ToString.Remove(J - 3, Dev_lstSubSegmento.SelectedItem.ToString.Length - (J - 3))
            miNSubSegmento = Replace(Dev_lstSubSegmento.SelectedItem.ToString.Remove(0, J), "'", "''")

            ' Only SUBSEG is reset in SEG_ID; the SEG value is left as it is, so the affected rows
            ' stay under their segment.
            MyReader("UPDATE SEG_ID SET SUBSEG='" & "####" & "' WHERE SEG='" & miNSegmento & "' AND SUBSEG='" & miNSubSegmento & "' AND  SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            MyReader("DELETE FROM SUBSEG WHERE SEG='" & miNSegmento & "' AND SUBSEG='" & miNSubSegmento & "' AND  SUBSEG.ID_SEG=" & UserInfo.idSeg & " AND SUBSEG.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            GCMercado_Click(sender, e)
            tnpMenu.HideDropDownWindow()
        End If
    End Sub
    ''' <summary>
    ''' Leaves the database untouched: it empties the text boxes, hides the panel, shows the tab
    ''' again and re-enables the controls.
    ''' </summary>
    Private Sub Dev_BtnCancelar_Click(sender As Object, e As EventArgs) Handles Dev_BtnCancelar.Click
        Dev_TxtN.Text = ""
        Dev_TxtNombre.Text = ""

        OcultarGrupo(Dev_Gb1)
        Dev_Gb1.Visible = False
        Dev_DockTab.Visible = True
        HabilitarControles(True)
    End Sub
    ''' <summary>
    ''' Validates the number and name, then runs the insert or update chosen by the Tag value stored
    ''' when the panel was opened, stamps the modification time, and refreshes the lists.
    ''' </summary>
    Private Sub Dev_BtnUpdate_Click(sender As Object, e As EventArgs) Handles Dev_BtnUpdate.Click
        Dim i As Integer
        Dim miSegmento, miNSegmento, miNSubSegmento, Sql As String
        Dim ahora As Date

        'Controlo que N. sea un número
        If IsNumeric(Dev_TxtN.Text) = False Then
            MessageBox.Show("N. Tiene que ser un número.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            HabilitarControles(True)
            Exit Sub
        End If
        'Controlo que el número no sea mayor al permitido en el campo de la tabla
        If Dev_TxtN.Text > 99 Then
            MessageBox.Show("El número no puede ser mayor de 99.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            HabilitarControles(True)
            Exit Sub
        End If
        'Controlo que los dos campos esten rellenos
        If Dev_TxtN.Text = "" Or Dev_TxtNombre.Text = "" Then
            MessageBox.Show("Se deben rellenar los dos campos.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            HabilitarControles(True)
            Exit Sub
        End If

        ' Tag holds a boxed Integer, and each of the four If blocks below compares it with its own
        ' value, so at most one of them runs.
        If Dev_BtnUpdate.Tag = 1 Then   'INSERTAR
            Sql = "SELECT * FROM SEG AS SEG "
            ' The typed number goes into the SQL without quotes; the IsNumeric check above is what
            ' keeps the text numeric.
            Sql = Sql & "WHERE N = " & Dev_TxtN.Text & " "
            Sql = Sql & "AND SEG.ID_SEG = " & UserInfo.idSeg & " "
            Sql = Sql & "AND SEG.IDUNICO='" & UserInfo.IdUnico & "' "
            Dim Ds As New DataSet
            Ds = MyReader(Sql, True, "SERVICE_KEY", "Table", UserInfo.DataBase)
            ' Any existing segment with the same N under this ID_SEG and IDUNICO blocks the
            ' insert, so N is unique per segmentation and user.
            If Ds.Tables("Table").Rows.Count > 0 Then
                MessageBox.Show("El número de Segmento ya está en uso.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                HabilitarControles(True)
                Exit Sub
            End If
            Sql = "INSERT INTO SEG (IDUNICO,ID_SEG,SEG,N,NOMBRE) "
            Sql = Sql & "VALUES ('" & UserInfo.IdUnico & "'," & UserInfo.idSeg & ", "
            ' SEG and NOMBRE both receive the typed name, which is why the other statements can
            ' find a segment by name through the SEG column.
            Sql = Sql & "'" & Replace(Dev_TxtNombre.Text, "'", "''") & "', " & Dev_TxtN.Text & ",'" & Replace(Dev_TxtNombre.Text, "'", "''") & "') "
            MyReader(Sql, False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            'Una vez inserto el segmento, insertar un subsegmento sin definir 
            Sql = "INSERT INTO SUBSEG (IDUNICO,ID_SEG,SEG,SUBSEG,N,NOMBRE) "
            ' Every new segment gets a "####" sub-segment numbered 99, the entry that the "= 99"
            ' checks keep from being edited or deleted.
            Sql = Sql & "VALUES ('" & UserInfo.IdUnico & "'," & UserInfo.idSeg & ",'" & Replace(Dev_TxtNombre.Text, "'", "''") & "','" & "####" & "',99,'Sin SubSegmento') "
            MyReader(Sql, False, "SERVICE_KEY", "Table", UserInfo.DataBase)
        End If
        If Dev_BtnUpdate.Tag = 2 Then   'EDITAR
            i = InStr(1, Dev_lstSegmento.SelectedItem.ToString, " | ") + 2
            ' Recovers the old number and name from the list item, which has not changed yet, for
            ' use in the WHERE clauses below.
            miSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(i - 3, Dev_lstSegmento.SelectedItem.ToString.Length - (i - 3))
            miNSegmento = Replace(Dev_lstSegmento.SelectedItem.ToString.Remove(0, i), "'", "''")
            ' The N<> condition leaves out the segment being edited, so saving it again with its
            ' own number, e.g. 05 to 05, finds no conflict.
            Sql = "SELECT * FROM SEG AS SEG WHERE N=" & Dev_TxtN.Text & " AND N<>" & miSegmento & " AND SEG.ID_SEG=" & UserInfo.idSeg & " AND SEG.IDUNICO='" & UserInfo.IdUnico & "'"
            Dim Ds As New DataSet
            Ds = MyReader(Sql, True, "SERVICE_KEY", "Table", UserInfo.DataBase)
            If Ds.Tables("Table").Rows.Count > 0 Then
                MessageBox.Show("El número de Segmento ya está en uso.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                HabilitarControles(True)
                Exit Sub
            End If
            ' The row is matched on its old number and old name together, and then takes the new
            ' values.
            Sql = "UPDATE SEG SET N=" & Dev_TxtN.Text & ",SEG='" & Replace(Dev_TxtNombre.Text, "'", "''") & "',NOMBRE='" & Replace(Dev_TxtNombre.Text, "'", "''") & "' WHERE N=" & miSegmento & " AND SEG='" & miNSegmento & "' AND  SEG.ID_SEG=" & UserInfo.idSeg & " AND SEG.IDUNICO='" & UserInfo.IdUnico & "'"
            MyReader(Sql, False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            ' SUBSEG and SEG_ID point to the segment by name, so the new name has to be copied
            ' into both; otherwise they would keep pointing at the old name.
            MyReader("UPDATE SUBSEG SET SEG='" & Replace(Dev_TxtNombre.Text, "'", "''") & "' WHERE SEG='" & miNSegmento & "' AND SUBSEG.ID_SEG=" & UserInfo.idSeg & " AND SUBSEG.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            MyReader("UPDATE SEG_ID SET SEG='" & Replace(Dev_TxtNombre.Text, "'", "''") & "' WHERE SEG='" & miNSegmento & "' AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
        End If
        If Dev_BtnUpdate.Tag = 3 Then   'INSERTAR SUBSEGMENTO
            i = InStr(1, Dev_lstSegmento.SelectedItem.ToString, " | ") + 2
            miSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(i - 3, Dev_lstSegmento.SelectedItem.ToString.Length - (i - 3))
            miNSegmento = Replace(Dev_lstSegmento.SelectedItem.ToString.Remove(0, i), "'", "''")
            ' Sub-segment numbers only have to be unique within their parent segment, so the check
            ' is limited to the parent's name.
            Sql = "SELECT * FROM SUBSEG AS SUBSEG WHERE N=" & Dev_TxtN.Text & " AND SEG='" & miNSegmento & "'  AND SUBSEG.ID_SEG=" & UserInfo.idSeg & " AND  SUBSEG.IDUNICO='" & UserInfo.IdUnico & "'"
            Dim Ds As New DataSet
            Ds = MyReader(Sql, True, "SERVICE_KEY", "Table", UserInfo.DataBase)
            If Ds.Tables("Table").Rows.Count > 0 Then
                MessageBox.Show("El número de SubSegmento ya está en uso.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                HabilitarControles(True)
                Exit Sub
            End If
            Sql = "INSERT INTO SUBSEG (IDUNICO,ID_SEG,SEG,SUBSEG,N,NOMBRE) "
            ' The parent segment name from the list goes into the SEG column, which ties the new
            ' sub-segment to that segment.
            Sql = Sql & "VALUES ('" & UserInfo.IdUnico & "'," & UserInfo.idSeg & ",'" & miNSegmento & "',"
            Sql = Sql & "'" & Replace(Dev_TxtNombre.Text, "'", "''") & "'," & Dev_TxtN.Text & ",'" & Replace(Dev_TxtNombre.Text, "'", "''") & "')"
            MyReader(Sql, False, "SERVICE_KEY", "Table", UserInfo.DataBase)
        End If
        If Dev_BtnUpdate.Tag = 4 Then   'EDITAR SUBSEGMENTO
            i = InStr(1, Dev_lstSegmento.SelectedItem.ToString, " | ") + 2
            miSegmento = Dev_lstSegmento.SelectedItem.ToString.Remove(i - 3, Dev_lstSegmento.SelectedItem.ToString.Length - (i - 3))
            miNSegmento = Replace(Dev_lstSegmento.SelectedItem.ToString.Remove(0, i), "'", "''")
            i = InStr(1, Dev_lstSubSegmento.SelectedItem.ToString, " | ") + 2
            ' miSegmento is overwritten here with the sub-segment's own number, so the WHERE N=
            ' below matches the sub-segment's old number, not the parent's number.
            miSegmento = Dev_lstSubSegmento.SelectedItem.ToString.Remove(i - 3, Dev_lstSubSegmento.SelectedItem.ToString.Length - (i - 3))
            miNSubSegmento = Replace(Dev_lstSubSegmento.SelectedItem.ToString.Remove(0, i), "'", "''")
            Sql = "UPDATE SUBSEG SET N=" & Dev_TxtN.Text & ",SUBSEG='" & Replace(Dev_TxtNombre.Text, "'", "''") & "',NOMBRE='" & Replace(Dev_TxtNombre.Text, "'", "''") & "' WHERE N=" & miSegmento & " AND SEG='" & miNSegmento & "' AND SUBSEG='" & miNSubSegmento & "' AND SUBSEG.ID_SEG=" & UserInfo.idSeg & " AND  SUBSEG.IDUNICO='" & UserInfo.IdUnico & "'"
            MyReader(Sql, False, "SERVICE_KEY", "Table", UserInfo.DataBase)
            ' Copies the new sub-segment name into SEG_ID, which finds sub-segments by the pair of
            ' names, old segment name and old sub-segment name.
            MyReader("UPDATE SEG_ID SET SUBSEG='" & Replace(Dev_TxtNombre.Text, "'", "''") & "' WHERE SEG='" & miNSegmento & "' AND SUBSEG='" & miNSubSegmento & "' AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "'", False, "SERVICE_KEY", "Table", UserInfo.DataBase)
        End If

        ' The label shows this local client time, while the table stores the database server's
        ' getdate().
        ahora = Now

        ' Runs for every mode, including a Tag that matched none of the blocks above.
        MyReader("Update Segmentaciones_Mantenimiento set ULTIMA_MOD = convert(datetime,getdate()) where ID_USER = '" & UserInfo.IdUnico & "' ", False, "SERVICE_KEY", "Table", UserInfo.DataBase)

        Dev_TxtN.Text = ""
        Dev_TxtNombre.Text = ""

        OcultarGrupo(Dev_Gb1)
        Dev_Gb1.Visible = False
        Dev_DockTab.Visible = True
        ' GCMercado_Click reloads the lists and makes the grid visible, so the next line has to
        ' come after it for the grid to stay hidden.
        GCMercado_Click(sender, e)
        grdCliente.Visible = False
        HabilitarControles(True)
        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        lblDatoLastMod.Text = ahora.ToShortDateString & " " & ahora.ToShortTimeString
    End Sub
    ''' <summary>
    ''' Builds a new popup on every click, listing the segmentations this user can reach, grouped
    ''' under one submenu per CARPETA.
    ''' </summary>
    Private Sub navMantener_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navMantener.ElementClick
        Dim myPopupManuMantener As New DevExpress.XtraBars.PopupMenu
        With myPopupManuMantener
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .ShowCaption = True

            ' The comma join filtered on ID_SEG works as an inner join, so only segmentations with
            ' a Segmentaciones_Usuarios row for this user appear; the ordering by CARPETA is what
            ' allows grouping in a single pass.
            Dim sql As String = "SELECT a.* FROM (Select ID_SEG,CARPETA,NOMBRE from Segmentaciones) a, (SELECT * FROM [dbo].[Segmentaciones_Usuarios] where ID_USER='" & UserInfo.IdUnico & "') b where a.ID_SEG = b.ID_SEG ORDER BY CARPETA,ID_SEG"

            Dim DsOpciones As New DataSet
            DsOpciones = MyReader(sql, True, "SERVICE_KEY", "Table", UserInfo.DataBase)

            Dim jCarpeta = ""
            Dim miSubMenu As New DevExpress.XtraBars.BarSubItem
            .ItemLinks.Clear()
            For ind As Integer = 0 To DsOpciones.Tables("Table").Rows.Count - 1
                ' A new submenu starts only when CARPETA differs from the previous row; this
                ' relies on the query ordering, since rows of one folder must be next to each
                ' other.
                If jCarpeta <> DsOpciones.Tables("Table").Rows(ind)("CARPETA") Then
                    miSubMenu = CargarSubMenu(myPopupManuMantener, DsOpciones.Tables("Table").Rows(ind)("CARPETA"), DsOpciones.Tables("Table").Rows(ind)("CARPETA"), "CARPETA")
                    If DsOpciones.Tables("Table").Rows(ind)("CARPETA").ToString = "* Mantenimiento PELRAVEL" Then
                        miSubMenu.Glyph = My.Resources.logo_pelravel_transparente
                    Else
                        miSubMenu.Glyph = My.Resources.database
                    End If
                    jCarpeta = DsOpciones.Tables("Table").Rows(ind)("CARPETA")
                End If

                Dim mybtn As New DevExpress.XtraBars.BarButtonItem
                mybtn.Glyph = My.Resources.Segmentacion
                ' The ID_SEG in Tag is the only thing that tells the buttons apart, because every
                ' button gets the same Name.
                mybtn.Tag = DsOpciones.Tables("Table").Rows(ind)("ID_SEG")
                mybtn.Caption = DsOpciones.Tables("Table").Rows(ind)("NOMBRE")
                mybtn.Name = "Down_Segmentacion"
                miSubMenu.AddItem(mybtn)
            Next

            ' The menu opens at the current mouse position, that is, where the navigation element
            ' was clicked.
            .ShowPopup(Cursor.Position)
        End With
    End Sub
End Class
End Namespace
