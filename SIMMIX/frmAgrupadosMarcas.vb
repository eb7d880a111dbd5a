Imports DevExpress.XtraEditors
Imports SIMMIX.Declaraciones
Imports SIMMIX.Funciones

Public Class frmAgrupadosMarcas
    ''' <summary>
    ''' Passed as the key argument of every MyReader call in this form, for reads and writes alike.
    ''' </summary>
    Private Const DESKey As String = "DES_KEY_PLACEHOLDER"

    Public tipoAgrupado As String
    Public campoAgrupado As String
    Public tablaCampoAgrupado As String
    ''' <summary>
    ''' Created on the first Load only. Both edit handlers call the Load handler again to refresh
    ''' the lists, and the Nothing check makes those later calls reuse this instance and only set
    ''' its properties again.
    ''' </summary>
    Private toolTip1 As ToolTip

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, e.g. O'Neil
    ''' becomes O''Neil. It takes Object and converts with CStr, so a list item such as
    ''' lstGrupo.SelectedItem can be passed in directly.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        Return Replace(CStr(valor), "'", "''")
    End Function

    ''' <summary>
    ''' Accepts a group name either bare or already wrapped in single quotes. One outer pair is
    ''' stripped and doubled quotes inside it are undone before escaping again, so both 'A''B' and
    ''' A'B give 'A''B' . The trailing space lets the caller append AND with no separator.
    ''' </summary>
    Private Function LiteralGrupo(ByVal grupo As String) As String
        Dim valor As String = grupo.Trim()
        If valor.Length >= 2 AndAlso valor.StartsWith("'") AndAlso valor.EndsWith("'") Then
            valor = valor.Substring(1, valor.Length - 2).Replace("''", "'")
        End If
        Return "'" & SqlTexto(valor) & "' "
    End Function

    ''' <summary>
    ''' Doubles both single and double quotes for names stored in the Sel fragment, where double
    ''' quotes delimit strings. GenerarSelectGrupoMarcas later turns every double quote into a
    ''' single one, so O'Neil is stored as "O''Neil" and read back as the SQL literal 'O''Neil'.
    ''' </summary>
    Private Function TextoSel(ByVal valor As String) As String
        Return valor.Replace("'", "''").Replace("""", """""")
    End Function

    ''' <summary>
    ''' Only adds the name to the list, and duplicates are not checked. Nothing is written until a
    ''' subgroup of it is saved with GrabarGrupoMarca. CargarGruposMarcasUsuario rebuilds the list
    ''' from saved rows, so an unsaved group is gone after the next reload.
    ''' </summary>
    Private Sub BtnAddGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddGrupo.Click
        If txtGrupo.Text = "" Then
            MsgBox("Debe escribir un nombre de grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            Me.lstGrupo.Items.Add(txtGrupo.Text)
            txtGrupo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Saves the selected brands as one subgroup of the selected group for the current user. Checks
    ''' run in this order: exactly one group, exactly one subgroup, at least one brand, the group
    ''' name against the user's dimensions, then any existing row with the same group and subgroup,
    ''' which is replaced only if the user confirms. An exception in the database steps is shown and
    ''' ends the save.
    ''' </summary>
    Public Sub GrabarGrupoMarca()
        Dim mySQL As String

        If lstGrupo.SelectedItems.Count <> 1 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        ' SelectedIndex is the first selected entry; the count check above makes it the only one.
        Dim xnombreGrupo As String = lstGrupo.Items(lstGrupo.SelectedIndex).ToString

        If lstSubGrupo.SelectedItems.Count <> 1 Then
            MsgBox("Debe seleccionar un subgrupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        Dim xnombreSubGrupo As String = lstSubGrupo.Items(lstSubGrupo.SelectedIndex).ToString

        If lstMarcas.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar alguna marca", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        Try

            ' Any row returned here means the group name equals a dimension name already linked to
            ' this user, product and database, and the save is refused.
            mySQL = "SELECT dimmed FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.dimsmeds d " & _
                          "WHERE u.dom = d.dom  AND u.iddimmed = d.iddimmed  AND IDUSER='" & SqlTexto(UserInfo.IdUser) & "' " & _
                          " AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and  PRODUCT='" & SqlTexto(UserInfo.Product) & "' and  BBDD='" & SqlTexto(UserInfo.DataBase) & "' " & _
                          " AND dimmed='" & SqlTexto(xnombreGrupo) & "' " & _
                          " ORDER BY dimmed"
            Dim ds As New DataSet
            ds = PELRAVEL_Base.WebDs.MyReader(mySQL, True, DESKey, "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then
                MsgBox("El nombre del grupo no puede coincidir con ninguna dimension ya existente para el usuario", MsgBoxStyle.Exclamation, "Simmix")
                Exit Sub
            End If

            mySQL = "Select * from administracionOnline.dbo.usrGruposmarcasOnline WHERE NOMBREGRUPO='" & SqlTexto(xnombreGrupo) & "' AND NOMBRESUBGRUPO='" & SqlTexto(xnombreSubGrupo) & "' AND IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "'"
            ds.Tables.Clear()
            ds = PELRAVEL_Base.WebDs.MyReader(mySQL, True, DESKey, "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then
                If XtraMessageBox.Show("Ya existe una subgrupo con ese nombre en el mismo grupo, " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "¿está seguro que quiere actualizar el subgrupo?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = vbYes Then
                    'Borrar el existente
                    mySQL = "DELETE FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND NOMBREGRUPO='" & SqlTexto(xnombreGrupo) & "' AND NOMBRESUBGRUPO='" & SqlTexto(xnombreSubGrupo) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "'"
                    ' Removing the old row first lets the insert below store the new brand list
                    ' under the same group and subgroup without leaving two rows.
                    PELRAVEL_Base.WebDs.MyReader(mySQL, False, DESKey, "Table", UserInfo.DataBase)
                Else
                    Exit Sub
                End If
            End If

            'lo grabo
            mySQL = "insert into administracionOnline.dbo.usrGruposmarcasOnline values ('" & SqlTexto(UserInfo.IdUser) & "','" & SqlTexto(UserInfo.PassUser) & "','" & SqlTexto(UserInfo.Product) & "','" & SqlTexto(UserInfo.DataBase) & "','" & SqlTexto(xnombreGrupo) & "','" & SqlTexto(xnombreSubGrupo) & "','" & SqlTexto(GenerarSQLGrupoMarca()) & "','" & SqlTexto(GenerarItemsGrupoMarca()) & "')"
            ' The insert built above has no column list, so its values must follow the table's
            ' column order: user, password, product, database, group, subgroup, CASE fragment,
            ' brand list. With brands A and B and subgroup S, the fragment is  WHEN marca in
            ' ("A","B") THEN "S" and the list is "A","B".
            PELRAVEL_Base.WebDs.MyReader(mySQL, False, DESKey, "Table", UserInfo.DataBase)

            MsgBox("Grupo de marcas grabado correctamente", MsgBoxStyle.Information, "Simmix")
            ' Reloading clears all three lists and both text boxes, so the selections made for
            ' this save are lost.
            CargarGruposMarcasUsuario()
        Catch ex As Exception
            XtraMessageBox.Show("Error grabando grupo de marcas: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a select-list fragment for the given group by joining each saved subgroup's WHEN
    ''' branch, with double quotes turned into single quotes, into one CASE that labels every other
    ''' brand 'RESTO MARCAS'. For subgroups S1 (A, B) and S2 (C) it yields roughly
    ''' SUBGRUPOSMARCA=CASE WHEN marca in ('A','B') THEN 'S1' WHEN marca in ('C') THEN 'S2' ELSE
    ''' 'RESTO MARCAS' END. An empty group name returns an empty string without querying.
    ''' </summary>
    Public Function GenerarSelectGrupoMarcas(ByVal grupo As String) As String
        If grupo = "" Then
            GenerarSelectGrupoMarcas = ""
        Else
            Dim _case As String = ""
            Dim sql As String = "Select * from administracionOnline.dbo.usrGruposmarcasOnline WHERE NOMBREGRUPO=" & LiteralGrupo(grupo) & "AND IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "'"
            Dim ds As New DataSet
            ds = PELRAVEL_Base.WebDs.MyReader(sql, True, DESKey, "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For k As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    _case = _case & " " & Replace(ds.Tables("Table").Rows(k).Item("Sel"), """", "'")
                Next
            End If
            _case = " SUBGRUPOSMARCA=" & "CASE " & _case & " ELSE 'RESTO MARCAS' " & "END "
            ' When is_Marca() returns False, the brand column itself is added after the CASE
            ' column.
            If Not is_Marca() Then
                _case = _case & ",marca "
            End If
            GenerarSelectGrupoMarcas = _case
        End If
    End Function

    ''' <summary>
    ''' Requires at least one selected brand. With none, the trailing-comma cut below gets a length
    ''' of -1 and throws, which GrabarGrupoMarca prevents with its earlier check. The THEN "name"
    ''' form produced here is the text btnEditSubGrupo_Click searches for when renaming.
    ''' </summary>
    Private Function GenerarSQLGrupoMarca()
        Dim i As Integer = 0
        Dim xValorI As String = ""
        GenerarSQLGrupoMarca = ""
        For i = 0 To lstMarcas.SelectedItems.Count - 1
            xValorI = xValorI & """" & TextoSel(lstMarcas.Items(lstMarcas.SelectedIndices(i)).ToString) & ""","
        Next
        ' Drops the comma left after the last brand.
        xValorI = xValorI.Substring(0, xValorI.Length - 1)
        xValorI = " (" & xValorI & ") "
        xValorI = " WHEN marca in " & xValorI & "THEN """ & TextoSel(lstSubGrupo.Items(lstSubGrupo.SelectedIndex).ToString) & """"
        GenerarSQLGrupoMarca = xValorI
    End Function

    ''' <summary>
    ''' Builds the same comma-separated, double-quoted list as the WHEN clause, but without
    ''' escaping. It is read back by lstSubGrupo_SelectedIndexChanged, which strips the quotes and
    ''' splits on commas to select the brands again.
    ''' </summary>
    Private Function GenerarItemsGrupoMarca()
        Dim i As Integer = 0
        Dim xValorI As String = ""
        GenerarItemsGrupoMarca = ""
        For i = 0 To lstMarcas.SelectedItems.Count - 1
            xValorI = xValorI & """" & lstMarcas.Items(lstMarcas.SelectedIndices(i)).ToString & ""","
        Next
        xValorI = xValorI.Substring(0, xValorI.Length - 1)
        GenerarItemsGrupoMarca = xValorI
    End Function

    ''' <summary>
    ''' Deletes every row of the group for the current user, so all its subgroups go with it. The
    ''' entry leaves the list only if the delete raised no exception.
    ''' </summary>
    Private Sub btnDeleteGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeleteGrupo.Click
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        Dim xNomGrupo As String
        If XtraMessageBox.Show("Si borra el grupo, los subgrupos que contiene seran eliminados..., " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & "¿está seguro que quiere borrar el grupo?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            xNomGrupo = lstGrupo.SelectedItem.ToString
            Dim mySQL As String = "DELETE from administracionOnline.dbo.usrGruposmarcasOnline WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' AND NOMBREGRUPO='" & SqlTexto(xNomGrupo) & "'"

            Try
                PELRAVEL_Base.WebDs.MyReader(mySQL, False, DESKey, "Table", UserInfo.DataBase)
                lstGrupo.Items.RemoveAt(lstGrupo.SelectedIndex)
            Catch ex As Exception
                XtraMessageBox.Show("Error borrando grupo: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        Else
            Exit Sub
        End If

    End Sub

    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also called directly by both edit handlers after an update, so everything here must tolerate
    ''' running again on an open form. The final two calls rebuild the group and brand lists.
    ''' </summary>
    Private Sub frmAgrupadosMarcas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If toolTip1 Is Nothing Then toolTip1 = New ToolTip
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 500
        toolTip1.ReshowDelay = 500
        ' Force the ToolTip text to be displayed whether Or Not the form Is active.
        toolTip1.ShowAlways = True

        ' Configure the Tooltip text properties.
        toolTip1.ForeColor = Color.SteelBlue
        toolTip1.ToolTipIcon = ToolTipIcon.Info
        toolTip1.ToolTipTitle = "Simmix"

        ' Set up the ToolTips for the buttons.
        toolTip1.SetToolTip(BtnAddGrupo, "Añadir grupo")
        toolTip1.SetToolTip(BtnEditGrupo, "Editar grupo")
        toolTip1.SetToolTip(BtnDeleteGrupo, "Borrar grupo")
        toolTip1.SetToolTip(BtnAddSubGrupo, "Añadir subgrupo")
        toolTip1.SetToolTip(BtnEditSubGrupo, "Editar subgrupo")
        toolTip1.SetToolTip(BtnDeleteSubGrupo, "Borrar subgrupo")
        toolTip1.SetToolTip(BtnAddGrupoMarca, "Añadir grupo de marcas")

        CargarGruposMarcasUsuario()
        CargarMarcas()

    End Sub

    ''' <summary>
    ''' Empties all three lists and both text boxes, then lists each group name once (GROUP BY) for
    ''' the current user, product and database. On error the message is shown and the lists stay
    ''' empty.
    ''' </summary>
    Private Sub CargarGruposMarcasUsuario()
        lstGrupo.Items.Clear()
        lstSubGrupo.Items.Clear()
        lstMarcas.Items.Clear()

        Dim mySQL As String = "select nombregrupo from administracionOnline.dbo.usrGruposmarcasOnline where IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "' " & _
                              "group by nombregrupo " & _
                              "order by nombregrupo"

        txtGrupo.Text = ""
        txtSubGrupo.Text = ""
        Try
            Dim ds As New DataSet
            ds = PELRAVEL_Base.WebDs.MyReader(mySQL, True, DESKey, "Table", UserInfo.DataBase)

            If ds.Tables("Table").Rows.Count > 0 Then
                lstGrupo.BeginUpdate()
                lstGrupo.Items.Clear()
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    lstGrupo.Items.Add(ds.Tables("Table").Rows(i)(0).ToString)
                Next
                lstGrupo.EndUpdate()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error cargando grupos de marcas: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to MouseUp, so it runs on every click in the list, even when the selection does not
    ''' change. The brand list is reloaded with nothing selected and the subgroup list is rebuilt
    ''' from saved rows, which drops any subgroup added by BtnAddSubGrupo but not yet saved.
    ''' </summary>
    Private Sub lstGrupo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGrupo.MouseUp
        CargarMarcas()
        lstSubGrupo.Items.Clear()
        If Not lstGrupo.SelectedIndex = -1 Then
            Dim mySQL As String = "SELECT NOMBRESUBGRUPO from administracionOnline.dbo.usrGruposmarcasOnline where IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.SelectedItem.ToString) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "' " & _
                                  "order by NOMBRESUBGRUPO"
            Try
                Dim ds As New DataSet
                ds = PELRAVEL_Base.WebDs.MyReader(mySQL, True, DESKey, "Table", UserInfo.DataBase)

                If ds.Tables("Table").Rows.Count > 0 Then
                    lstSubGrupo.BeginUpdate()
                    lstSubGrupo.Items.Clear()
                    For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                        lstSubGrupo.Items.Add(ds.Tables("Table").Rows(i)(0).ToString)
                    Next
                    lstSubGrupo.EndUpdate()
                End If
            Catch ex As Exception
                XtraMessageBox.Show("Error cargando grupos de marcas: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Needs a group and exactly one subgroup. It deletes only that row and removes the entry from
    ''' the list once the delete returns without exception.
    ''' </summary>
    Private Sub btnDeleteSubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeleteSubGrupo.Click
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If
        Dim xNomGrupo As String
        Dim xNomSubGrupo As String
        xNomGrupo = lstGrupo.SelectedItem.ToString
        If lstSubGrupo.SelectedItems.Count = 1 Then
            xNomSubGrupo = lstSubGrupo.SelectedItem.ToString
        Else
            MsgBox("Debe seleccionar un subgrupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If
        If XtraMessageBox.Show("¿está seguro que quiere borrar el subgrupo?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim mySQL As String = "DELETE from administracionOnline.dbo.usrGruposmarcasOnline WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "' AND NOMBREGRUPO='" & SqlTexto(xNomGrupo) & "' AND NOMBRESUBGRUPO ='" & SqlTexto(xNomSubGrupo) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "'"
            Try
                PELRAVEL_Base.WebDs.MyReader(mySQL, False, DESKey, "Table", UserInfo.DataBase)
                lstSubGrupo.Items.RemoveAt(lstSubGrupo.SelectedIndex)
            Catch ex As Exception
                XtraMessageBox.Show("Error borrando subgrupo: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Like BtnAddGrupo, this only adds to the list; the subgroup is stored when GrabarGrupoMarca
    ''' runs with it selected.
    ''' </summary>
    Private Sub BtnAddSubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddSubGrupo.Click
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If
        Dim xNomGrupo As String
        xNomGrupo = lstGrupo.SelectedItem.ToString
        If txtSubGrupo.Text = "" Then
            MsgBox("Debe escribir un nombre de subgrupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            lstSubGrupo.Items.Add(txtSubGrupo.Text)
            txtSubGrupo.Text = ""
        End If
    End Sub

    Private Sub btnAddGrupoMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddGrupoMarca.Click
        GrabarGrupoMarca()
    End Sub

    ''' <summary>
    ''' Also wired to MouseUp. It rebuilds the full brand list and selects the brands stored for the
    ''' chosen group and subgroup; when the click selects no subgroup, the brand list is left empty.
    ''' </summary>
    Private Sub lstSubGrupo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSubGrupo.MouseUp
        Dim mySQL As String
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        Dim xNomGrupo As String
        xNomGrupo = lstGrupo.SelectedItem.ToString
        lstMarcas.Items.Clear()
        If Not lstSubGrupo.SelectedIndex = -1 Then
            CargarMarcas()
            mySQL = "SELECT items from administracionOnline.dbo.usrGruposmarcasOnline where IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.Items(lstGrupo.SelectedIndex).ToString) & "' AND NOMBRESUBGRUPO='" & SqlTexto(lstSubGrupo.Items(lstSubGrupo.SelectedIndex).ToString) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "'"
            Try
                Dim ds As New DataSet
                ds = PELRAVEL_Base.WebDs.MyReader(mySQL, True, DESKey, "Table", UserInfo.DataBase)

                If ds.Tables("Table").Rows.Count > 0 Then
                    CargarMarcas()
                    Dim xValor As String = ds.Tables("Table").Rows(0).Item(0).ToString

                    Dim items As Object
                    ' The stored list "A","B" becomes A,B once the double quotes are removed, and
                    ' splits into A and B. Each is selected at its first exact match in the list,
                    ' and a stored brand no longer present in the data is skipped.
                    items = Split(ds.Tables("Table").Rows(0).Item(0).ToString.Replace("""", ""), ",")

                    Dim s As String
                    For Each s In items
                        For i As Integer = 0 To lstMarcas.Items.Count - 1
                            If lstMarcas.Items(i).ToString = s Then
                                lstMarcas.SetSelected(i, True)
                                Exit For
                            End If
                        Next
                    Next
                End If
            Catch ex As Exception
                XtraMessageBox.Show("Error cargando grupos de marcas: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the brand list with the distinct MARCA values of the datos table, sorted, and leaves
    ''' none selected. It has no error handling of its own, so a failed query raises to the caller.
    ''' </summary>
    Private Sub CargarMarcas()
        lstMarcas.Items.Clear()
        Dim mySQL As String = "SELECT distinct MARCA  FROM datos order by marca"
        With Me.lstMarcas
            Dim ds As New DataSet
            ds = PELRAVEL_Base.WebDs.MyReader(mySQL, True, DESKey, "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(i)(0).ToString)
                Next
                lstMarcas.UnSelectAll()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Renames the selected subgroup and, in the same UPDATE, rewrites its stored CASE branch so it
    ''' yields the new label.
    ''' </summary>
    Private Sub btnEditSubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEditSubGrupo.Click
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        If Me.lstSubGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un subgrupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        If txtSubGrupo.Text = "" Then
            MsgBox("Debe escribir un nombre de grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        ' The search text is built exactly as GenerarSQLGrupoMarca built the THEN part: first
        ' escaped with TextoSel, then with SqlTexto for the SQL literal. Renaming S to T runs
        ' REPLACE(Sel,'THEN "S"','THEN "T"'). If the stored text does not match, only
        ' NOMBRESUBGRUPO changes.
        Dim mySQL As String = "UPDATE administracionOnline.dbo.usrGruposmarcasOnline SET NOMBRESUBGRUPO='" & SqlTexto(txtSubGrupo.Text) & "', Sel=REPLACE(Sel,'" & SqlTexto("THEN """ & TextoSel(lstSubGrupo.SelectedItem.ToString) & """") & "','" & SqlTexto("THEN """ & TextoSel(txtSubGrupo.Text) & """") & "') WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.SelectedItem.ToString) & "' " & _
                              "AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' AND NOMBRESUBGRUPO='" & SqlTexto(lstSubGrupo.SelectedItem.ToString) & "'"
        Try
            PELRAVEL_Base.WebDs.MyReader(mySQL, False, DESKey, "Table", UserInfo.DataBase)
            ' The Load handler runs again to rebuild the lists from the updated rows.
            frmAgrupadosMarcas_Load(sender, e)
        Catch ex As Exception
            XtraMessageBox.Show("Error modificando subgrupo: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Renames every row of the selected group for the current user to the typed name. Subgroups
    ''' and CASE fragments stay as they are, since the group name is not part of Sel.
    ''' </summary>
    Private Sub btnEditGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEditGrupo.Click
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If
        If txtGrupo.Text = "" Then
            MsgBox("Debe escribir un nombre de grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        Dim mySQL As String = "UPDATE administracionOnline.dbo.usrGruposmarcasOnline SET NOMBREGRUPO='" & SqlTexto(txtGrupo.Text) & "' WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & SqlTexto(UserInfo.Product) & "' and BBDD='" & SqlTexto(UserInfo.DataBase) & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.SelectedItem) & "' " & _
                              "AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "'"
        Try
            PELRAVEL_Base.WebDs.MyReader(mySQL, False, DESKey, "Table", UserInfo.DataBase)
            frmAgrupadosMarcas_Load(sender, e)
        Catch ex As Exception
            XtraMessageBox.Show("Error modificando grupo: " & Microsoft.VisualBasic.ChrW(13) & Microsoft.VisualBasic.ChrW(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

End Class
