Imports PELRAVEL_Base
''' <summary>
''' Form for building per-user brand groups: a group holds named subgroups, and each subgroup is one
''' stored row with a CASE WHEN fragment and the quoted list of its brands. The row is read back
''' here to reselect brands, and GenerarSelectGrupoMarcas reads it to build a select column.
''' </summary>
Public Class frmAgrupadosMarcas
    Public tipoAgrupado As String
    Public campoAgrupado As String
    Public tablaCampoAgrupado As String
    ''' <summary>
    ''' Created on the first load and then reused, because the edit handlers run the Load handler
    ''' again after a rename.
    ''' </summary>
    Private toolTipAyuda As ToolTip

    ''' <summary>
    ''' Doubles single quotes so the value stays inside a '...' literal; for example O'Neil becomes
    ''' O''Neil. Not every value in the statements below passes through it.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As Object) As String
        Return Replace(CStr(valor), "'", "''")
    End Function

    ''' <summary>
    ''' The new group goes into the list only. Nothing reaches the database until a subgroup with
    ''' brands is saved in GrabarGrupoMarca, and CargarGruposMarcasUsuario drops a group that has no
    ''' stored subgroup.
    ''' </summary>
    Private Sub BtnAddGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddGrupo.Click
        If txtGrupo.Text = "" Then
            MsgBox("Debe escribir un nombre de grupo", MsgBoxStyle.Exclamation, "Simmix")
        Else
            lstGrupo.Items.Add(txtGrupo.Text)
            txtGrupo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Order of steps: check that exactly one group and one subgroup are selected and at least one
    ''' brand. Reject a group name that matches one of the user's dimensions. If the subgroup
    ''' already exists, ask before deleting it. Insert one new row, then reload the lists.
    ''' </summary>
    Public Sub GrabarGrupoMarca()
        Dim grupoMarcas As String
        Dim subGrupoMarcas As String
        Dim rowB As New DataSet
        Dim consulta As String
        Dim vSQL As String

        If lstGrupo.SelectedItems.Count = 1 Then
            grupoMarcas = lstGrupo.Items(lstGrupo.SelectedIndex).ToString
        Else
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        If lstSubGrupo.SelectedItems.Count = 1 Then
            subGrupoMarcas = lstSubGrupo.Items(lstSubGrupo.SelectedIndex).ToString
        Else
            MsgBox("Debe seleccionar un subgrupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        ' This check is needed because GenerarSQLGrupoMarca and GenerarItemsGrupoMarca cut a
        ' trailing comma with Substring. With no brands the string is empty and the cut would
        ' throw.
        If lstMarcas.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar alguna marca", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        End If

        Try
            'Comprobamos que el nombre del grupo no coincida con el de alguna dimension existente
            vSQL = "SELECT dimmed FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.dimsmeds d WHERE u.dom = d.dom " & _
                " AND u.iddimmed = d.iddimmed " & _
                " AND IDUSER='" & SqlTexto(UserInfo.IdUser) & "' " & _
                " AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and " & _
                " PRODUCT='" & UserInfo.Product & "' and " & _
                " BBDD='" & UserInfo.DataBase & "' " & _
                " AND dimmed='" & SqlTexto(grupoMarcas) & "' " & _
                " ORDER BY dimmed"

            ' Selects pass True and read the result table "Table". Any returned row means the
            ' group name equals an existing dimension for this user.
            rowB = WebDs.MyReader(vSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If rowB.Tables("Table").Rows.Count > 0 Then
                MsgBox("El nombre del grupo no puede coincidir con ninguna dimension ya existente para el usuario", MsgBoxStyle.Exclamation, "Simmix")
                Exit Sub
            End If

            ' Si ya existe algún grupo con el mismo nombre preguntamos si lo queremos sobrreescribir
            consulta = "Select * from administracionOnline.dbo.usrGruposmarcasOnline WHERE NOMBREGRUPO='" & SqlTexto(grupoMarcas) & "' AND NOMBRESUBGRUPO='" & SqlTexto(subGrupoMarcas) & "' AND IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "'"
            ' Clears the previous result before the DataSet variable is reused for the next query.
            rowB.Tables.Clear()
            rowB = WebDs.MyReader(consulta, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If rowB.Tables("Table").Rows.Count > 0 Then
                ' Button2 (No) is the default button, so pressing Enter does not overwrite the
                ' stored subgroup.
                If MessageBox.Show("Ya existe una subgrupo con ese nombre en el mismo grupo, " & Chr(13) & Chr(10) & "¿está seguro que quiere actualizar el subgrupo?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ' The overwrite removes the old row and then inserts, instead of updating.
                    ' This DELETE passes False, as every statement here that returns no rows does.
                    WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND NOMBREGRUPO='" & SqlTexto(grupoMarcas) & "' AND NOMBRESUBGRUPO='" & SqlTexto(subGrupoMarcas) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "'", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                Else
                    Exit Sub
                End If
            End If

            ' The values are positional: user, password, product, database, group, subgroup, the
            ' WHEN fragment, then the brand list. Their order must match the table's column order.
            WebDs.MyReader("insert into administracionOnline.dbo.usrGruposmarcasOnline values ('" & SqlTexto(UserInfo.IdUser) & "','" & SqlTexto(UserInfo.PassUser) & "','" & UserInfo.Product & "','" & UserInfo.DataBase & "','" & SqlTexto(grupoMarcas) & "','" & SqlTexto(subGrupoMarcas) & "','" & SqlTexto(GenerarSQLGrupoMarca()) & "','" & SqlTexto(GenerarItemsGrupoMarca()) & "')", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            MsgBox("Grupo de marcas grabado correctamente", MsgBoxStyle.Information, "Simmix")

            ' The reload clears and refills all three lists, so groups and subgroups that were
            ' only typed into the lists disappear.
            CargarGruposMarcasUsuario()

        Catch ex As Exception
            MessageBox.Show("Error grabando grupo de marcas: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one select-list expression that maps each brand to its subgroup within the given
    ''' group. grupo is placed in the WHERE clause as given, with no quotes added, so the caller
    ''' must pass it already quoted.
    ''' </summary>
    Public Function GenerarSelectGrupoMarcas(ByVal grupo As String) As String
        Dim vSQL As String
        Dim grupoConsulta As String
        Dim jj As Integer
        Dim rowB As New DataSet
        Dim Select_GruposMarcas As String
        ' With an empty group no query runs and the caller gets an empty string.
        If grupo = "" Then
            GenerarSelectGrupoMarcas = ""
            Exit Function
        End If

        grupoConsulta = ""
        ' Primero cogemos la consulta como texto, y despues le cambiamos lqs comillas dobles (EXCEL se come las simples) por comillas simples
        vSQL = "Select * from administracionOnline.dbo.usrGruposmarcasOnline WHERE NOMBREGRUPO=" & grupo & "AND IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "'"
        rowB = WebDs.MyReader(vSQL, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
        If rowB.Tables("Table").Rows.Count > 0 Then
            For jj = 0 To rowB.Tables("Table").Rows.Count - 1
                'OJO , aqui no quitamos las comillas dobles
                grupoConsulta = grupoConsulta & " " & Replace(rowB.Tables("Table").Rows(jj).Item("Sel"), Chr(34), "'")
            Next jj
        End If
        ' With one subgroup S1 holding A and B, the result is " SUBGRUPOSMARCA=CASE  WHEN marca in
        ' ('A','B') THEN 'S1' ELSE 'RESTO MARCAS' END ". Brands in no subgroup fall to 'RESTO
        ' MARCAS'. If the group has no rows, the CASE has only the ELSE branch.
        Select_GruposMarcas = " SUBGRUPOSMARCA=CASE " & grupoConsulta & " ELSE 'RESTO MARCAS' END "
        ' Unless is_Marca() returns True, ",marca" is added so the raw brand column is selected as
        ' well.
        If Not is_Marca() Then
            Select_GruposMarcas = Select_GruposMarcas & ",marca "
        End If
        GenerarSelectGrupoMarcas = Select_GruposMarcas
    End Function

    ''' <summary>
    ''' Builds the WHEN branch stored for the selected subgroup. With A and B selected and subgroup
    ''' S1, the result is ' WHEN marca in  ("A","B") THEN "S1"'. The double quotes pass through
    ''' SqlTexto unchanged and are turned into single quotes by GenerarSelectGrupoMarcas.
    ''' </summary>
    Private Function GenerarSQLGrupoMarca()
        ' Recorremos las marcas que tenemos seleccionadas
        Dim txt1 As String
        Dim jj As Integer

        txt1 = ""

        ' SelectedIndices maps each selected position back to its item text, so the brands appear
        ' in list order.
        For jj = 0 To lstMarcas.SelectedItems.Count - 1
            txt1 = txt1 & Chr(34) & lstMarcas.Items(lstMarcas.SelectedIndices(jj)).ToString & Chr(34) & ","
        Next
        ' Drops the trailing comma. A selection with at least one item is required, which
        ' GrabarGrupoMarca checks first.
        txt1 = txt1.Substring(0, txt1.Length - 1)
        txt1 = " (" & txt1 & ") "
        txt1 = " WHEN marca in " & txt1 & "THEN " & Chr(34) & lstSubGrupo.Items(lstSubGrupo.SelectedIndex).ToString & Chr(34)
        Return txt1
    End Function

    ''' <summary>
    ''' Same quoted, comma-separated brand list without the WHEN wrapper, for example "A","B". It is
    ''' stored in the items column and parsed back by lstSubGrupo_SelectedIndexChanged.
    ''' </summary>
    Private Function GenerarItemsGrupoMarca()
        ' Recorremos las marcas que tenemos seleccionadas, monntado un String de controles LisBox....
        Dim txt1 As String
        Dim jj As Integer
        txt1 = ""
        For jj = 0 To lstMarcas.SelectedItems.Count - 1
            txt1 = txt1 & Chr(34) & lstMarcas.Items(lstMarcas.SelectedIndices(jj)).ToString & Chr(34) & ","
        Next
        txt1 = txt1.Substring(0, txt1.Length - 1)

        Return txt1
    End Function

    ''' <summary>
    ''' Deletes every row of the selected group for this user, which removes all its subgroups at
    ''' once.
    ''' </summary>
    Private Sub btnDeleteGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeleteGrupo.Click
        Dim grupo As String
        Dim sqlDelete As String

        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            ' The default answer is No, which leaves both the database and the list untouched.
            If MessageBox.Show("Si borra el grupo, los subgrupos que contiene seran eliminados..., " & Chr(13) & Chr(10) & "¿está seguro que quiere borrar el grupo?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                grupo = lstGrupo.SelectedItem.ToString

                sqlDelete = "DELETE from administracionOnline.dbo.usrGruposmarcasOnline WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & UserInfo.Product & _
                    "' and BBDD='" & UserInfo.DataBase & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' AND NOMBREGRUPO='" & SqlTexto(grupo) & "'"
                Try
                    WebDs.MyReader(sqlDelete, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' The list item is removed only after the DELETE returns. If the call throws,
                    ' the list keeps the group.
                    lstGrupo.Items.RemoveAt(lstGrupo.SelectedIndex)
                Catch ex As Exception
                    MessageBox.Show("Error borrando grupo: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
                End Try

            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub BtnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs when the form loads and again from both edit handlers, where it rebuilds every list and
    ''' clears both text boxes.
    ''' </summary>
    Private Sub frmAgrupadosMarcas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim toolTip1 As ToolTip
        ' Reuses the existing ToolTip, so repeated loads do not create a new one each time.
        If toolTipAyuda Is Nothing Then
            toolTipAyuda = New ToolTip
        End If
        toolTip1 = toolTipAyuda

        'Establecemos las propiedades del tooltip.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 500
        toolTip1.ReshowDelay = 500
        toolTip1.ShowAlways = True
        toolTip1.ForeColor = Color.SteelBlue
        toolTip1.ToolTipIcon = ToolTipIcon.Info
        toolTip1.ToolTipTitle = "Simmix"

        toolTip1.SetToolTip(Me.BtnAddGrupo, "Añadir grupo")
        toolTip1.SetToolTip(Me.BtnEditGrupo, "Editar grupo")
        toolTip1.SetToolTip(Me.BtnDeleteGrupo, "Borrar grupo")
        toolTip1.SetToolTip(Me.BtnAddSubGrupo, "Añadir subgrupo")
        toolTip1.SetToolTip(Me.BtnEditSubGrupo, "Editar subgrupo")
        toolTip1.SetToolTip(Me.BtnDeleteSubGrupo, "Borrar subgrupo")
        toolTip1.SetToolTip(Me.BtnAddGrupoMarca, "Añadir grupo de marcas")

        ' CargarGruposMarcasUsuario clears all three lists first, so CargarMarcas must run after
        ' it or the brand list would end up empty.
        CargarGruposMarcasUsuario()
        CargarMarcas()
    End Sub

    ''' <summary>
    ''' Fills the group list with the user's stored group names. Each subgroup is its own row, so
    ''' GROUP BY reduces them to one entry per group.
    ''' </summary>
    Private Sub CargarGruposMarcasUsuario()
        Dim consulta As String

        ' All three lists are emptied, so no subgroup or brand stays from an earlier selection.
        lstGrupo.Items.Clear()
        lstSubGrupo.Items.Clear()
        lstMarcas.Items.Clear()

        consulta = "select nombregrupo from administracionOnline.dbo.usrGruposmarcasOnline" & _
            " where IDUSER='" & SqlTexto(UserInfo.IdUser) & "'" & _
            " AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and" & _
            " PRODUCT='" & UserInfo.Product & "' and" & _
            " BBDD='" & UserInfo.DataBase & "'" & _
            " group by nombregrupo" & _
            " order by nombregrupo"
        txtGrupo.Text = ""
        txtSubGrupo.Text = ""

        Try
            Dim rowB As New DataSet
            rowB = WebDs.MyReader(consulta, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            ' If the query returns no rows, the group list stays empty.
            If rowB.Tables("Table").Rows.Count > 0 Then
                lstGrupo.BeginUpdate()
                lstGrupo.Items.Clear()
                For i As Integer = 0 To rowB.Tables("Table").Rows.Count - 1
                    lstGrupo.Items.Add(rowB.Tables("Table").Rows(i).Item(0).ToString)
                Next
                lstGrupo.EndUpdate()
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando grupos de marcas: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on MouseUp of the group list, so each click reloads the subgroups of the selected
    ''' group.
    ''' </summary>
    Private Sub lstGrupo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGrupo.MouseUp
        Dim consulta As String

        ' Reloads the brand list, which also clears the brand selection from the previous
        ' subgroup.
        CargarMarcas()

        ' Cleared before the query, so the subgroup list is empty when no group is selected or the
        ' group has no rows.
        lstSubGrupo.Items.Clear()
        If lstGrupo.SelectedIndex <> -1 Then
            consulta = "SELECT NOMBRESUBGRUPO from administracionOnline.dbo.usrGruposmarcasOnline" & _
                " where IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.SelectedItem.ToString) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "' order by NOMBRESUBGRUPO"

            Try
                Dim rowB As New DataSet
                rowB = WebDs.MyReader(consulta, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

                If rowB.Tables("Table").Rows.Count > 0 Then
                    lstSubGrupo.BeginUpdate()
                    lstSubGrupo.Items.Clear()
                    For i As Integer = 0 To rowB.Tables("Table").Rows.Count - 1
                        lstSubGrupo.Items.Add(rowB.Tables("Table").Rows(i).Item(0).ToString)
                    Next
                    lstSubGrupo.EndUpdate()
                End If
            Catch ex As Exception
                MessageBox.Show("Error cargando grupos de marcas: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes the single row for the selected group and subgroup. The other subgroups of the group
    ''' are kept.
    ''' </summary>
    Private Sub btnDeleteSubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeleteSubGrupo.Click
        Dim grupo As String
        Dim subgrupo As String
        Dim sqlDelete As String

        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            grupo = lstGrupo.SelectedItem.ToString
            ' Exactly one subgroup must be selected.
            If lstSubGrupo.SelectedItems.Count = 1 Then
                subgrupo = lstSubGrupo.SelectedItem.ToString
            Else
                MsgBox("Debe seleccionar un subgrupo", MsgBoxStyle.Exclamation, "Simmix")
                Exit Sub
            End If

            If MessageBox.Show("¿está seguro que quiere borrar el subgrupo?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                sqlDelete = "DELETE from administracionOnline.dbo.usrGruposmarcasOnline WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "' AND NOMBREGRUPO='" & SqlTexto(grupo) & "' AND NOMBRESUBGRUPO ='" & SqlTexto(subgrupo) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "'"
                Try
                    WebDs.MyReader(sqlDelete, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' As with groups, the list item is removed only after the DELETE succeeds.
                    lstSubGrupo.Items.RemoveAt(lstSubGrupo.SelectedIndex)
                Catch ex As Exception
                    MessageBox.Show("Error borrando subgrupo: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
                End Try
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' The subgroup is added to the list only. It is stored when GrabarGrupoMarca runs with brands
    ''' selected.
    ''' </summary>
    Private Sub BtnAddSubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddSubGrupo.Click
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
        Else
            If txtSubGrupo.Text = "" Then
                MsgBox("Debe escribir un nombre de subgrupo", MsgBoxStyle.Exclamation, "Simmix")
            Else
                lstSubGrupo.Items.Add(txtSubGrupo.Text)
                txtSubGrupo.Text = ""
            End If
        End If
    End Sub

    Private Sub btnAddGrupoMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddGrupoMarca.Click
        GrabarGrupoMarca()
    End Sub

    ''' <summary>
    ''' Runs on MouseUp of the subgroup list and marks in the brand list the brands stored for the
    ''' selected subgroup.
    ''' </summary>
    Private Sub lstSubGrupo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSubGrupo.MouseUp
        Dim consulta As String
        Dim grupo As String
        Dim marcas As Object
        Dim marca As String
        Dim jj As Integer

        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            grupo = lstGrupo.SelectedItem.ToString
        End If

        ' If no subgroup is selected, the brand list stays empty after this.
        lstMarcas.Items.Clear()

        If lstSubGrupo.SelectedIndex <> -1 Then
            CargarMarcas()
            consulta = "SELECT items" & _
                " from administracionOnline.dbo.usrGruposmarcasOnline" & _
                " where IDUSER='" & SqlTexto(UserInfo.IdUser) & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.Items(lstGrupo.SelectedIndex).ToString) & _
                "' AND NOMBRESUBGRUPO='" & SqlTexto(lstSubGrupo.Items(lstSubGrupo.SelectedIndex).ToString) & _
                "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "'"

            Try
                Dim rowB As New DataSet
                rowB = WebDs.MyReader(consulta, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                If rowB.Tables("Table").Rows.Count > 0 Then
                    ' The brand list is reloaded so the selection starts empty before the stored
                    ' brands are marked.
                    CargarMarcas()
                    marcas = rowB.Tables("Table").Rows(0).Item(0).ToString
                    ' Removes the double quotes and splits on commas; for example "A","B" gives A
                    ' and B. Only the first returned row is read.
                    marcas = Split(rowB.Tables("Table").Rows(0).Item(0).ToString.Replace(Chr(34), ""), ",")
                    For Each marca In marcas
                        ' Searches the list for the brand and selects the first match. Exit For
                        ' leaves this inner loop only. Stored brands that are no longer in the
                        ' list are skipped.
                        For jj = 0 To lstMarcas.Items.Count - 1
                            If lstMarcas.Items.Item(jj).ToString = marca Then
                                lstMarcas.SetSelected(jj, True)
                                Exit For
                            End If
                        Next
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show("Error cargando grupos de marcas: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the brand list with the distinct MARCA values from datos, sorted. UnSelectAll makes
    ''' sure no brand starts selected.
    ''' </summary>
    Private Sub CargarMarcas()
        Dim consulta As String
        lstMarcas.Items.Clear()
        consulta = "SELECT distinct MARCA " & _
            " FROM datos order by marca"

        With lstMarcas
            Dim myTable As DataSet = WebDs.MyReader(consulta, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If myTable.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To myTable.Tables("Table").Rows.Count - 1
                    .Items.Add(myTable.Tables("Table").Rows(i).Item(0).ToString)
                Next
                Me.lstMarcas.UnSelectAll()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Renames the selected subgroup with the text in txtSubGrupo. The group and subgroup must both
    ''' be selected and the new name must not be empty.
    ''' </summary>
    Private Sub btnEditSubGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEditSubGrupo.Click
        Dim consulta As String
        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            If lstSubGrupo.SelectedItems.Count = 0 Then
                MsgBox("Debe seleccionar un subgrupo", MsgBoxStyle.Exclamation, "Simmix")
                Exit Sub
            Else
                If txtSubGrupo.Text = "" Then
                    MsgBox("Debe escribir un nombre de grupo", MsgBoxStyle.Exclamation, "Simmix")
                Else
                    consulta = "UPDATE administracionOnline.dbo.usrGruposmarcasOnline SET NOMBRESUBGRUPO='" & SqlTexto(txtSubGrupo.Text) & "' WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & UserInfo.Product & _
                        "' and BBDD='" & UserInfo.DataBase & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.SelectedItem.ToString) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "'" & _
                        " AND NOMBRESUBGRUPO='" & SqlTexto(lstSubGrupo.SelectedItem.ToString) & "'"
                    Try
                        WebDs.MyReader(consulta, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                        ' Rerunning the Load handler reloads the lists from the database. The
                        ' current selections are lost, and the user has to select the renamed
                        ' entry again.
                        Me.frmAgrupadosMarcas_Load(sender, e)
                    Catch ex As Exception
                        MessageBox.Show("Error modificando subgrupo: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the selected group with the text in txtGrupo. The UPDATE matches on the old group
    ''' name, so every subgroup row of that group gets the new name.
    ''' </summary>
    Private Sub btnEditGrupo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEditGrupo.Click
        Dim consulta As String

        If lstGrupo.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un grupo", MsgBoxStyle.Exclamation, "Simmix")
            Exit Sub
        Else
            If txtGrupo.Text = "" Then
                MsgBox("Debe escribir un nombre de grupo", MsgBoxStyle.Exclamation, "Simmix")
                Exit Sub
            End If
            ' SelectedItem is an Object, and SqlTexto converts it to a string with CStr.
            consulta = "UPDATE administracionOnline.dbo.usrGruposmarcasOnline SET NOMBREGRUPO='" & SqlTexto(txtGrupo.Text) & "' WHERE IDUSER='" & SqlTexto(UserInfo.IdUser) & "' and PRODUCT='" & UserInfo.Product & _
            "' and BBDD='" & UserInfo.DataBase & "' AND NOMBREGRUPO='" & SqlTexto(lstGrupo.SelectedItem) & "' AND PASSUSER='" & SqlTexto(UserInfo.PassUser) & "'"

            Try
                WebDs.MyReader(consulta, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                ' The form is reloaded so the group list shows the new name.
                Me.frmAgrupadosMarcas_Load(sender, e)
            Catch ex As Exception
                MessageBox.Show("Error modificando grupo: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
        End If
    End Sub
End Class
