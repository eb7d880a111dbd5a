Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Forms
Imports PELRAVEL_Base.WebDs
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
''' <summary>
''' The form lets a user define named groups of values for one field. Each group is stored as a row
''' in usrTramosOnline, keyed by user, product, database, type and id. tipoAgrupado must be set
''' before Load runs, because Load chooses the field and the source table from it.
''' </summary>
Public Class frmAgrupados

  ''' <summary>
  ''' The value is expected to be BODYTYPE, CANALES, SUBCANALES or SUBSEGMENTOS. Any other value
  ''' leaves campoAgrupado and tablaCampoAgrupado unset, so the generated queries lack a field and a
  ''' table.
  ''' </summary>
  Public tipoAgrupado As String
  Public campoAgrupado As String
  Public tablaCampoAgrupado As String
  ''' <summary>
  ''' The check editor is created on the first RellenarGrid call and reused afterwards, so it is
  ''' added to the repository and gets its handler only once.
  ''' </summary>
  Private checkedGrid As RepositoryItemCheckEdit

  Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAgregar.ItemClick
    If txtNombreAgrupado.Text = "" Then
      MessageBox.Show("Debe escribir un nombre para el agrupado", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    Try
      Dim sSQL As String = "SELECT * FROM administracionOnline.dbo.usrTramosOnline where " & _
      "iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
      " and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "'" & _
      " AND ID='" & txtNombreAgrupado.Text.Replace("'", "''") & "'"

      Dim ds1 As New DataSet
      ' A row with the same id for this user, product, database and type means the name is taken,
      ' and the insert is skipped.
      ds1 = MyReader(sSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

      If ds1.Tables("Table").Rows.Count > 0 Then
        MessageBox.Show("El nombre del agrupado ya existe", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      ' The VALUES list follows the table's column order: iduser, product, bbdd, tipo, id, sel,
      ' two zeros, items. The generated CASE branch and item list have their quotes doubled again
      ' because they are embedded as SQL literals here.
      MyReader("INSERT INTO administracionOnline.dbo.usrTramosOnline VALUES ('" & Replace(UserInfo.IdUser, "'", "''") & "','" & UserInfo.Product & "','" & UserInfo.DataBase & "','" & tipoAgrupado & "','" & txtNombreAgrupado.Text.Replace("'", "''") & "', '" & GenerarSelectAgrupado().Replace("'", "''") & "',0,0,'" & GenerarItemsAgrupado().Replace("'", "''") & "')", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
      txtNombreAgrupado.Text = ""
      ' Refilling the list drops the values that now belong to the new group, and the grid then
      ' shows that group.
      RellenarList()
      RellenarGrid()
    Catch ex As Exception
      MessageBox.Show("Error grabando agrupados: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Each selected value is wrapped in double quotes and joined with commas, walking from the last
  ''' selection to the first. For example, selecting A then B gives "B","A". With no selection, an
  ''' empty string is returned.
  ''' </summary>
  Private Function GenerarItemsAgrupado() As String
    Dim sql As String
    Dim sSQL As String = ""
    Dim intI As Integer

    sql = ""

    With Me.LstAgrupados
      If .SelectedItems.Count <> 0 Then
        For intI = .SelectedItems.Count - 1 To 0 Step -1
          sSQL = sSQL & Chr(34) & Me.LstAgrupados.SelectedItems(intI).ToString & Chr(34) & ","
          .Refresh()
        Next

        ' This removes the trailing comma left by the loop.
        sSQL = sSQL.Substring(0, sSQL.Length - 1)

        sql = sSQL
      End If
    End With
    Return sql
  End Function

  ''' <summary>
  ''' Builds one CASE branch from the selected values and the typed name. For example, field
  ''' canales, values X and Y, and name G give ` WHEN canales in  ("X","Y") THEN "G"`.
  ''' FillSqlAgrupados later turns the double quotes into single quotes.
  ''' </summary>
  Private Function GenerarSelectAgrupado() As String
    Dim sql As String
    Dim sSQL As String = ""
    Dim intI As Integer

    ' The field is mapped again here, so the branch uses the right column even if campoAgrupado
    ' was not set by Load.
    Select Case Me.tipoAgrupado
      Case "BODYTYPE"
        Me.campoAgrupado = "bodytype"
      Case "CANALES"
        Me.campoAgrupado = "canales"
      Case "SUBCANALES"
        Me.campoAgrupado = "SUBCANAL"
      Case "SUBSEGMENTOS"
        Me.campoAgrupado = "SUBSEG"
    End Select

    sql = ""

    With Me.LstAgrupados
      If .SelectedItems.Count <> 0 Then
        For intI = 0 To .SelectedItems.Count - 1
          sSQL = sSQL & LiteralAgrupado(Me.LstAgrupados.SelectedItems(intI).ToString) & ","
          .Refresh()
        Next

        sSQL = sSQL.Substring(0, sSQL.Length - 1)

        sSQL = " (" & sSQL & ") "
        sSQL = " WHEN " & Me.campoAgrupado.Replace("'", "''") & " in " & sSQL & "THEN " & LiteralAgrupado(txtNombreAgrupado.Text)

        sql = sSQL
      End If
    End With
    Return sql
  End Function

  ''' <summary>
  ''' Wraps a value in double quotes and doubles any single quotes. Each embedded double quote
  ''' becomes `" + CHAR(34) + "`. After FillSqlAgrupados swaps double quotes for single, a"b turns
  ''' into 'a' + CHAR(34) + 'b', which is a SQL concatenation that gives back the original
  ''' character.
  ''' </summary>
  Private Function LiteralAgrupado(ByVal valor As String) As String
    Return Chr(34) & valor.Replace("'", "''").Replace(Chr(34), Chr(34) & " + CHAR(34) + " & Chr(34)) & Chr(34)
  End Function

  ''' <summary>
  ''' Each pass finds the first checked row, deletes its record and its grid row, and then scans
  ''' again from row 0. Rescanning is needed because DeleteRow shifts the later row indexes. The
  ''' loop ends when a full scan finds no checked row.
  ''' </summary>
  Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBorrar.ItemClick
    Dim salir As Boolean = False

    Try
      With Me.GridView2
        While salir = False
          salir = True
          For a As Integer = 0 To .RowCount - 1
            If CType(.GetRow(a), DataRowView).Row("Check") = True Then
              salir = False
              Exit For
            End If
          Next

          If salir = True Then
            Exit While
          End If

          For a As Integer = 0 To .RowCount - 1
            If CType(.GetRow(a), DataRowView).Row("Check") = True Then
              MyReader("DELETE FROM administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & " and tipo='" & tipoAgrupado & "' and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' " & "AND ID='" & Convert.ToString(.GetRowCellValue(a, "Agrupado")).Replace("'", "''") & "'", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
              ' Removing the row from the view makes the next scan skip this group. Exit For
              ' restarts the scan because the indexes have changed.
              .DeleteRow(a)
              Exit For
            End If
          Next
        End While
      End With

      ' After deletion, the refreshed list offers the deleted groups' values again.
      RellenarList()
      RellenarGrid()
    Catch ex As SqlException
      MessageBox.Show("Error borrando agrupados: " & Chr(13) & Chr(10) & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  Private Sub frmAgrupados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Multi-extended selection lets the user pick several values for one group.
    Me.LstAgrupados.SelectionMode = SelectionMode.MultiExtended

    Me.Text = Me.tipoAgrupado & ".Edición de Agrupados por usuario"

    Me.GrpNombre.Text = Me.tipoAgrupado

    Select Case Me.tipoAgrupado
      Case "BODYTYPE"
        Me.campoAgrupado = "bodytype"
        Me.tablaCampoAgrupado = "datos"
        Exit Select
      Case "CANALES"
        Me.campoAgrupado = "canales"
        Me.tablaCampoAgrupado = "matrix_sm"
        Exit Select
      Case "SUBCANALES"
        Me.campoAgrupado = "SUBCANAL"
        Me.tablaCampoAgrupado = "matrix_sm"
        Exit Select
      Case "SUBSEGMENTOS"
        Me.campoAgrupado = "SUBSEG"
        Me.tablaCampoAgrupado = "subseg_Segmentaciones"
        Exit Select
    End Select

    Call RellenarList()

    Call RellenarGrid()
  End Sub

  ''' <summary>
  ''' Gathers the items of all of this user's groups of the current type, removes their double
  ''' quotes and splits them on commas. It then lists each value of the field that is not already in
  ''' a group. With no groups, arr holds one empty string, so only an empty value would be left out.
  ''' </summary>
  Private Sub RellenarList()
    Dim sSQL As String
    Dim stradepurar1 As String = ""
    Dim bolEncontrado As Boolean

    Try
      sSQL = "Select id,items from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
             " and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "' order by id"

      Dim arr() As String
      Dim ds1 As New DataSet
      ds1 = MyReader(sSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

      If ds1.Tables("Table").Rows.Count > 0 Then
        For intRow As Integer = 0 To ds1.Tables("Table").Rows.Count - 1
          stradepurar1 = stradepurar1 & ds1.Tables("Table").Rows(intRow)(1).ToString & ","
        Next
      End If

      If stradepurar1 <> "" Then
        stradepurar1 = stradepurar1.Substring(0, stradepurar1.Length - 1)
      End If
      stradepurar1 = stradepurar1.Replace(Chr(34), "")
      arr = Split(stradepurar1, ",")
      ds1.Tables.Clear()

      With Me.LstAgrupados
        .Items.Clear()

        ' SUBCANAL values come from CANAL_SUBCANAL for the product. SUBSEG values are limited to
        ' the user's idunico and segment. The other fields are grouped over the whole table, which
        ' gives distinct values.
        If campoAgrupado = "SUBCANAL" Then
          sSQL = "select DISTINCT SUBCANAL from [administracionOnline].dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "' order by 1"
        ElseIf campoAgrupado = "SUBSEG" Then
          sSQL = "select " & campoAgrupado & " from " & _
                                               tablaCampoAgrupado & " where " & _
                                               " idunico='" & UserInfo.IdUnico & "' and " & _
                                               "empresa='" & UserInfo.Segm & "' group by " & _
                                               campoAgrupado & " order by 1"
        Else
          sSQL = "select " & campoAgrupado & " from " & _
                                               tablaCampoAgrupado & " group by " & _
                                               campoAgrupado & " order by 1"
        End If

        ds1 = MyReader(sSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

        If ds1.Tables("Table").Rows.Count > 0 Then
          For intRow As Integer = 0 To ds1.Tables("Table").Rows.Count - 1

            bolEncontrado = False
            stradepurar1 = ds1.Tables("Table").Rows(intRow)(0).ToString
            ' This is a linear scan that keeps looping after a match. It only decides whether the
            ' value is already grouped.
            For iOffset = 0 To UBound(arr)
              If arr(iOffset) = stradepurar1 Then
                bolEncontrado = True
              End If
            Next

            If bolEncontrado = False Then
              .Items.Add(stradepurar1)
            End If

          Next
        End If
      End With
    Catch ex As SqlException
      MessageBox.Show("Error rellenando list agrupados: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Posting the editor writes a toggled checkbox into its DataRowView right away. This keeps the
  ''' Check column current when the delete and edit buttons read rows.
  ''' </summary>
  Private Sub ActualizaRegistroGrid()
    Me.GridView2.PostEditor()
  End Sub

  ''' <summary>
  ''' Loads this user's groups with an extra Check column, set to a bit 0 on every row, that acts as
  ''' a selection flag. Unlike RellenarList, this query also filters on passuser.
  ''' </summary>
  Private Sub RellenarGrid()
    Dim sSQL As String
    Dim dtDatosGrid As New DataTable
    Try
      sSQL = "Select convert(bit,0) as [Check], id as Agrupado,items as Items from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
              " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
              " and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "' order by id"

      Dim ds1 As New DataSet
      ds1 = MyReader(sSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

      With Me.GridView2
        ' Columns are created from the table before binding, so the Check column exists and can
        ' take the check editor.
        .PopulateColumns(ds1.Tables("Table"))
        If checkedGrid Is Nothing Then
          checkedGrid = New RepositoryItemCheckEdit()
          AddHandler checkedGrid.EditValueChanged, AddressOf ActualizaRegistroGrid

          Me.Grid1.RepositoryItems.Add(checkedGrid)
        End If
        Dim checked As RepositoryItemCheckEdit = checkedGrid

        Dim column As DevExpress.XtraGrid.Columns.GridColumn = Me.GridView2.Columns("Check")
        column.ColumnEdit = checked
        column.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        column.OptionsColumn.AllowEdit = True

        With Me.Grid1
          .DataSource = ds1
          .DataMember = "Table"
        End With

        .Columns("Check").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        .Columns("Check").Width = 60
        .Columns("Agrupado").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        .Columns("Agrupado").Width = 120
        .Columns("Items").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        ' The Check and Agrupado widths add up to 180, so Items fills the rest of the grid minus a
        ' 20-pixel margin.
        .Columns("Items").Width = Me.Grid1.Width - 200

        .OptionsBehavior.Editable = True
        .OptionsBehavior.ReadOnly = False
        .OptionsView.ShowIndicator = False

        ' Only Check stays editable. The name and items are changed only through the buttons.
        .Columns("Agrupado").OptionsColumn.AllowEdit = False
        .Columns("Items").OptionsColumn.AllowEdit = False

      End With

    Catch ex As SqlException
      MessageBox.Show("Error rellenando grid agrupados: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Joins the sel branch of every stored group of the given type into `campo= CASE
  ''' &lt;branches&gt; ELSE '{RESTO}' END`, turning double quotes into single quotes. For example,
  ''' one group gives `trCanalesAg= CASE  WHEN canales in  ('X','Y') THEN 'G' ELSE '{RESTO}' END`.
  ''' The parameter hides the form's field. An unknown type leaves campo empty.
  ''' </summary>
  Public Function FillSqlAgrupados(ByVal tipoAgrupado As String) As String
    Dim sql As String = ""

    Try
      Dim campo As String = ""
      Dim ds1 As DataSet
      Select Case tipoAgrupado
        Case "BODYTYPE"
          campo = "trBodyTypeAg"
        Case "CANALES"
          campo = "trCanalesAg"
        Case "SUBCANALES"
          campo = "trSubCanalesAg"
        Case "SUBSEGMENTOS"
          campo = "trSubSegmentosAg"
      End Select

      Dim sSQL As String = "Select sel from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
             " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
             " and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "'"

      ds1 = New DataSet
      ds1 = MyReader(sSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

      If ds1.Tables("Table").Rows.Count = 0 Then
        sql = ""
        ' Exit Try jumps past End Try, so having no groups returns an empty string instead of a
        ' bare CASE.
        Exit Try
      End If

      For intRow As Integer = 0 To ds1.Tables("Table").Rows.Count - 1
        sql = sql & ds1.Tables("Table").Rows(intRow)(0).ToString & " "
      Next
      sql = campo & "= CASE " & sql
      ' The quote swap happens after concatenation, so LiteralAgrupado's double quotes become SQL
      ' string delimiters.
      sql = Replace(sql, Chr(34), "'")
      sql = sql & "ELSE '{RESTO}' END"
    Catch ex As SqlException
      MessageBox.Show("Error construyendo sql agrupados: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try

    Return sql
  End Function

  ''' <summary>
  ''' Replaces the list with the stored items of group IdAgr and selects each one. This way
  ''' GenerarSelectAgrupado rebuilds the same members under a new name.
  ''' </summary>
  Private Sub CargarAgrupado(ByVal IdAgr As String)
    Dim sSQL As String
    Dim stradepurar1 As String = ""

    Try
      sSQL = "Select id,items from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
             " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
             " and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "'" & _
             " and Id='" & Replace(IdAgr, "'", "''") & "'"

      Dim arr() As String
      Dim ds1 As New DataSet
      ds1 = MyReader(sSQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

      If ds1.Tables("Table").Rows.Count > 0 Then
        For intRow As Integer = 0 To ds1.Tables("Table").Rows.Count - 1
          stradepurar1 = stradepurar1 & ds1.Tables("Table").Rows(intRow)(1).ToString & ","
        Next
      End If

      If stradepurar1 <> "" Then
        stradepurar1 = stradepurar1.Substring(0, stradepurar1.Length - 1)
      End If
      stradepurar1 = stradepurar1.Replace(Chr(34), "")
      arr = Split(stradepurar1, ",")

      Me.LstAgrupados.Items.Clear()

      With Me.LstAgrupados

        ' Items.Add returns the new index, which is selected right away, so every loaded item ends
        ' up selected.
        For iOffset = 0 To UBound(arr)
          .SetSelected(.Items.Add(arr(iOffset)), True)
        Next

      End With

    Catch ex As SqlException
      MessageBox.Show("Error cargando agrupados: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Try
  End Sub

  ''' <summary>
  ''' Requires exactly one checked row and a new name. It then renames that group and rebuilds its
  ''' CASE branch. The items column is left as stored.
  ''' </summary>
  Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEditar.ItemClick
    Dim intCount As Integer = 0

    Try
      With Me.GridView2

        For a As Integer = 0 To .RowCount - 1
          If CType(.GetRow(a), DataRowView).Row("Check") = True Then
            intCount = intCount + 1
          End If
        Next

        If intCount <> 1 Then
          MessageBox.Show("Debe seleccionar un agrupado (solo uno)", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If

        If txtNombreAgrupado.Text = "" Then
          MessageBox.Show("Debe escribir un nombre para el agrupado", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
          Exit Sub
        End If

        For a As Integer = 0 To .RowCount - 1
          If CType(.GetRow(a), DataRowView).Row("Check") = True Then
            ' CargarAgrupado must run first, because GenerarSelectAgrupado reads the list's
            ' selection to build the new branch.
            CargarAgrupado(.GetRowCellValue(a, "Agrupado"))
            MyReader("UPDATE administracionOnline.dbo.usrTramosOnline SET Id='" & txtNombreAgrupado.Text.Replace("'", "''") & "',Sel='" & GenerarSelectAgrupado().Replace("'", "''") & "' WHERE IDUSER='" & Replace(UserInfo.IdUser, "'", "''") & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "' " & _
                     "AND Id='" & Convert.ToString(.GetRowCellValue(a, "Agrupado")).Replace("'", "''") & "' AND PASSUSER='" & Replace(UserInfo.PassUser, "'", "''") & "' and tipo='" & tipoAgrupado & "'", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
          End If
        Next

      End With
      txtNombreAgrupado.Text = ""
      ' Refilling the list undoes the selection loaded by CargarAgrupado, and the grid shows the
      ' new name.
      RellenarList()
      RellenarGrid()
    Catch ex As SqlException
      MessageBox.Show("Error editando agrupados: " & ex.Message)
    End Try
  End Sub

End Class
