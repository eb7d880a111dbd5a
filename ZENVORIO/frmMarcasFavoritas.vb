Imports DevExpress.XtraBars

Public Class frmMarcasFavoritas

    ''' <summary>
    ''' CargarMarcas must run first, because CargarMarcasUsuario can only select brands that are
    ''' already in lstMarcas.
    ''' </summary>
    Private Sub frmMarcasFavoritas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CargarMarcas()
        CargarMarcasUsuario()

    End Sub

    ''' <summary>
    ''' Doubles each apostrophe so a value can sit inside a single-quoted SQL literal; for example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function TextoSql(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    Private Sub CargarMarcasUsuario()
        Dim itemSplit
        ' The stored favourites are looked up by the user's id, password, product and database,
        ' the same four keys that BtnAsignar_ItemClick deletes and inserts by.
        Dim Sql As String = "SELECT marcas FROM administracionOnline.dbo.usrMarcasfavoritasOnline  WHERE IdUser='" & TextoSql(UserInfo.IdUser) &
                         "' and  PassUser='" & TextoSql(UserInfo.PassUser) &
                         "' and  Product='" & TextoSql(UserInfo.Product) &
                         "' and  BbDd='" & TextoSql(UserInfo.DataBase) & "'"
        Dim ds As New DataSet
        ds = PELRAVEL_Base.WebDs.MyReader(Sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then

            ' Only the first row's first column is read, as a single text value holding every
            ' favourite brand.
            Dim marcas As String = ds.Tables("Table").Rows(0).Item(0).ToString
            itemSplit = SepararMarcas(marcas)

            For Each marca As String In itemSplit
                ' Each stored brand selects the first list entry whose text matches it exactly;
                ' brands that are no longer in the list are skipped.
                For n As Integer = 0 To lstMarcas.Items.Count - 1
                    If lstMarcas.Items.Item(n).ToString = marca Then
                        lstMarcas.SetSelected(n, True)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' The brands of a stored favourites value. A value stored as "A","B" (as this form saves it) is split
    ''' between its quoted names, which may hold a comma; any other value has its double quotes stripped and
    ''' is split on commas.
    ''' </summary>
    Public Shared Function SepararMarcas(ByVal guardadas As String) As String()
        If guardadas.Length > 1 AndAlso guardadas.StartsWith("""") AndAlso guardadas.EndsWith("""") Then
            ' For example, "A","B,C" loses its outer quotes to give A","B,C, which splits on ","
            ' into A and B,C.
            Return Split(guardadas.Substring(1, guardadas.Length - 2), """,""")
        End If
        Return Split(guardadas.Replace("""", ""), ",")
    End Function

    Private Sub CargarMarcas()
        lstMarcas.Items.Clear()
        ' The list holds every distinct brand from the datos table, in sorted order.
        Dim Sql As String = "SELECT distinct MARCA  FROM datos order by marca"
        Dim ds As New DataSet
        ds = PELRAVEL_Base.WebDs.MyReader(Sql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        With lstMarcas
            If ds.Tables("Table").Rows.Count > 0 Then
                For n As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(n).Item(0).ToString)
                Next
            End If
            ' Clears any selection, so that afterwards only the user's stored favourites end up
            ' selected.
            .UnSelectAll()
        End With
    End Sub

    Private Sub BtnAsignar_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnAsignar.ItemClick
        ' Image 1 is shown and DoEvents lets it repaint before the blocking database call; both
        ' the success path and the error path put image 0 back.
        BtnAsignar.ImageIndex = 1
        Application.DoEvents()
        ' At least one brand must be selected, and GenerarItemsMarcas relies on this when it trims
        ' its trailing comma.
        If lstMarcas.SelectedItems.Count < 1 Then
            MsgBox("Debe seleccionar alguna marca", vbExclamation, "Simmix")
            Exit Sub
        End If

        Dim BorrarMapPush As String = "DELETE from administracionOnline.dbo.usrMarcasfavoritasOnline WHERE IDUSER='" & TextoSql(UserInfo.IdUser) & "' and PRODUCT='" & TextoSql(UserInfo.Product) & "' and BBDD='" & TextoSql(UserInfo.DataBase) & "' AND PASSUSER='" & TextoSql(UserInfo.PassUser) & "'  "

        Try
            ' The delete and the insert go in one batch, so the user's existing row is replaced
            ' rather than duplicated; the form closes only if no exception is raised.
            PELRAVEL_Base.WebDs.MyReader(BorrarMapPush & " insert into administracionOnline.dbo.usrMarcasfavoritasOnline values ('" & TextoSql(UserInfo.IdUser) & "','" & TextoSql(UserInfo.PassUser) & "','" & TextoSql(UserInfo.Product) & "','" & TextoSql(UserInfo.DataBase) & "','" & TextoSql(GenerarItemsMarcas()) & "'" & ")", False, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

            BtnAsignar.ImageIndex = 0
            Me.Close()
        Catch ex As Exception
            BtnAsignar.ImageIndex = 0
            MessageBox.Show("Error actualizando marcas favoritas: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Function GenerarItemsMarcas()
        Dim Filtro As String = ""
        Dim indice As Integer = 0

        For indice = 0 To lstMarcas.SelectedItems.Count - 1
            ' Each selected brand is wrapped in double quotes and followed by a comma, in
            ' SelectedIndices order.
            Filtro &= """" & (lstMarcas.Items.Item(lstMarcas.SelectedIndices(indice))).ToString & ""","
        Next

        ' Removes the last comma; for example, "A","B", becomes "A","B", which SepararMarcas
        ' splits back into A and B.
        Filtro = Filtro.Substring(0, Filtro.Length - 1)
        Return Filtro

    End Function


End Class
