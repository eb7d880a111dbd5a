Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports PELRAVEL_Base
''' <summary>
''' Lets a user define named groupings ("agrupados") of values of one field and stores them as rows
''' of administracionOnline.dbo.usrTramosOnline, keyed by user, password, product, database, tipo
''' and Id. On load, tipoAgrupado picks the field and source table; RellenarList offers only values
''' not already in a saved group, and RellenarGrid lists the saved groups with a Check column. Add,
''' edit and delete write through WebDs.MyReader and then refresh both lists. Each row keeps a "WHEN
''' field in (...) THEN name" fragment that FillSqlAgrupados joins into one CASE expression.
''' </summary>
Public Class frmAgrupados

    ''' <summary>
    ''' Must be set by the caller before the form loads, because Load maps it to the field and
    ''' table, and every usrTramosOnline query filters on tipo with it.
    ''' </summary>
    Public tipoAgrupado As String
    ''' <summary>
    ''' SQL expression for the grouped field ("marca + '|' + modelo" for MODELO) and the table the
    ''' distinct values come from; both are set in Load.
    ''' </summary>
    Public campoAgrupado As String
    Public tablaCampoAgrupado As String
    ''' <summary>
    ''' Created on the first RellenarGrid that finds rows and reused afterwards, so EditValueChanged
    ''' is hooked only once however often the grid is refilled.
    ''' </summary>
    Private repCheckAgrupado As RepositoryItemCheckEdit

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles BtnAgregar.ItemClick

        ' An empty name is rejected before any database call.
        If txtNombreAgrupado.Text = "" Then
            XtraMessageBox.Show("Debe escribir un nombre para el agrupado","Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Try
            ' A name already used by this user, product, database and tipo is refused, so Id is
            ' unique within that scope.
            Dim sqlC = "SELECT * FROM administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "' AND ID='" & Replace(txtNombreAgrupado.Text, "'", "''") & "'"
            Dim dsC As New DataSet : dsC = WebDs.MyReader(sqlC, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If dsC.Tables("Table").Rows.Count > 0 Then
                XtraMessageBox.Show("El nombre del agrupado ya existe","Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' Column order is user, password, product, database, tipo, Id, sel, two zeros, items.
            ' The sel fragment gets no quote replacement here because GenerarSelectAgrupado
            ' already doubles the field's single quotes and writes its literals in double quotes.
            WebDs.MyReader("INSERT INTO administracionOnline.dbo.usrTramosOnline VALUES ('" & Replace(UserInfo.IdUser, "'", "''") & "','" & Replace(UserInfo.PassUser, "'", "''") & "','" & UserInfo.Product & "','" & UserInfo.DataBase & "','" & tipoAgrupado & "','" & Replace(txtNombreAgrupado.Text, "'", "''") & "', '" & GenerarSelectAgrupado() & "',0,0,'" & Replace(GenerarItemsAgrupado(), "'", "''") & "')", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            txtNombreAgrupado.Text = ""
            ' Refreshing the list drops the values just grouped, since RellenarList leaves out
            ' every value found in a saved group.
            RellenarList()
            RellenarGrid()
        Catch ex As Exception
            ' This handler catches every exception type; the other handlers catch only
            ' SqlException.
            XtraMessageBox.Show("Error grabando agrupados: " & vbCrLf & ex.Message,"Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the items column: the selected values, each wrapped in double quotes and separated by
    ''' commas, walked from the last selection to the first. Selecting A then B gives "B","A". With
    ''' nothing selected it returns an empty string.
    ''' </summary>
    Private Function GenerarItemsAgrupado() As String

        Dim items As String = ""
        Dim sql1 As String = ""
        Dim y As Integer

        With LstAgrupados
            If .SelectedItems.Count = 0 Then GoTo final
            For y = .SelectedItems.Count - 1 To 0 Step -1
                items = items & """" & LstAgrupados.SelectedItems(y).ToString & ""","
                .Refresh()
            Next
        End With
        ' Removes the trailing comma left by the loop.
        items = items.Substring(0, items.Length - 1)
        sql1 = items

final:
        Return sql1

    End Function

    Private Function GenerarSelectAgrupado() As String
        Dim items As String = "", i As Integer

        ' Derives the field again from tipoAgrupado. An unknown tipo keeps whatever campoAgrupado
        ' already held.
        Select Case tipoAgrupado
            Case "BODYTYPE" : campoAgrupado = "bodytype"
            Case "CAMBIO" : campoAgrupado = "cambio"
            Case "TRACCION" : campoAgrupado = "traccion"
            Case "FUEL" : campoAgrupado = "fuel"
            Case "MODELO" : campoAgrupado = "marca + '|' + modelo"
            Case "CANALES" : campoAgrupado = "canales"
            Case "SUBCANALES" : campoAgrupado = "SUBCANAL"
            Case "SUBSEGMENTOS" : campoAgrupado = "SUBSEG"
            Case "SEGMENTOS" : campoAgrupado = "SEG"
            Case "MERCADOS" : campoAgrupado = "MERCADO"
        End Select


        Dim txt As String = ""
        With LstAgrupados
            If .SelectedItems.Count = 0 Then GoTo final
            For i = 0 To .SelectedItems.Count - 1
                items = items & LiteralAgrupado(LstAgrupados.SelectedItems(i).ToString) & ","
                .Refresh()
            Next
        End With

        items = items.Substring(0, items.Length - 1)
        items = " (" & items & ") "
        ' With bodytype and the values SUV and VAN under the name Grupo1, the result is  WHEN
        ' bodytype in  ("SUV","VAN") THEN "Grupo1". An empty selection jumps to final and returns
        ' "".
        txt = " WHEN " & campoAgrupado.Replace("'", "''") & " in " & items & "THEN " & LiteralAgrupado(txtNombreAgrupado.Text)


final:

        Return txt

    End Function

    ''' <summary>
    ''' Wraps a value in double quotes, doubling its double quotes and turning each single quote
    ''' into two double quotes. O'Neil becomes "O""Neil", which FillSqlAgrupados' double-to-single
    ''' quote replacement turns into the SQL literal 'O''Neil'.
    ''' </summary>
    Private Function LiteralAgrupado(valor As String) As String
        Return """" & valor.Replace("""", """""").Replace("'", """""") & """"
    End Function

    ''' <summary>
    ''' Deletes every checked group from the table and from the grid, one row per pass.
    ''' </summary>
    Private Sub btnBorrar_Click(sender As Object, e As EventArgs) Handles BtnBorrar.ItemClick

        Dim i As Integer
        Dim Encontrado As Boolean = False


        Try
            With Me.GridView2

                ' Each pass first checks whether any row is still checked and exits when none is,
                ' then deletes the first checked row it finds.
                While Encontrado = False
                    Encontrado = True
                    For i = 0 To .RowCount - 1
                        If .GetRow(i).Row("Check") = True Then
                            Encontrado = False
                            Exit For
                        End If
                    Next
                    If Encontrado = True Then Exit While

                    For i = 0 To .RowCount - 1
                        If .GetRow(i).Row("Check") = True Then
                            WebDs.MyReader("DELETE FROM administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and tipo='" & tipoAgrupado & "' and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' AND ID='" & Replace(Convert.ToString(.GetRowCellValue(i, "Agrupado")), "'", "''") & "'", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                            ' DeleteRow shifts the indices of the rows below, so the For is left
                            ' and the scan restarts from row 0 instead of continuing with stale
                            ' indices.
                            .DeleteRow(i)
                            Exit For
                        End If
                    Next
                End While

            End With
            RellenarList()
            RellenarGrid()
        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error borrando agrupados: " & vbCrLf & ex.Message,"Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the field and source table for the tipo, then fills the list of available values and
    ''' the grid of saved groups.
    ''' </summary>
    Private Sub frmAgrupados_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Several values can be selected at once, and they all go into one group.
        LstAgrupados.SelectionMode = SelectionMode.MultiExtended

        Me.Text = tipoAgrupado & ".Edición de Agrupados por usuario"

        GrpNombre.Text = tipoAgrupado
        Select Case tipoAgrupado
            Case "BODYTYPE" : campoAgrupado = "bodytype" : tablaCampoAgrupado = "datos"
            Case "CAMBIO" : campoAgrupado = "cambio" : tablaCampoAgrupado = "datos"
            Case "FUEL" : campoAgrupado = "fuel" : tablaCampoAgrupado = "datos"
            Case "TRACCION" : campoAgrupado = "traccion" : tablaCampoAgrupado = "datos"
            Case "MODELO" : campoAgrupado = "marca + '|' + modelo" : tablaCampoAgrupado = "datos"
            Case "CANALES" : campoAgrupado = "canales" : tablaCampoAgrupado = "matrix_sm"
            Case "SUBCANALES" : campoAgrupado = "SUBCANAL" : tablaCampoAgrupado = "matrix_sm"
            Case "SUBSEGMENTOS" : campoAgrupado = "SUBSEG" : tablaCampoAgrupado = "subseg_Segmentaciones"
            Case "SEGMENTOS" : campoAgrupado = "SEG" : tablaCampoAgrupado = "seg_Segmentaciones"
            Case "MERCADOS" : campoAgrupado = "MERCADO" : tablaCampoAgrupado = "seg_id_Segmentaciones"
        End Select

        RellenarList()
        RellenarGrid()

    End Sub

    ''' <summary>
    ''' Fills the list with the field's distinct values that are not in any saved group of this
    ''' tipo.
    ''' </summary>
    Private Sub RellenarList()

        Dim txt As String = ""
        Try
            Dim sql As String = "Select id,items from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'  and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "' order by id"
            Dim i As Integer
            Dim listaSels() As String
            Dim ds As New DataSet : ds = WebDs.MyReader(sql, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    txt = txt & ds.Tables("Table").Rows(i).Item(1).ToString & ","
                Next

            End If

            ' Saved items "A","B" and "C" are joined to "A","B","C", then stripped of quotes and
            ' split into A, B, C. With no saved groups, Split gives one empty element, so nothing
            ' real is excluded.
            If txt <> "" Then txt = txt.Substring(0, txt.Length - 1)
            txt = txt.Replace("""", "")
            listaSels = Split(txt, ",")

            ds.Tables.Clear()
            LstAgrupados.Items.Clear()

            With LstAgrupados

                ' SUBCANAL values come from CANAL_SUBCANAL by product; SUBSEG and SEG from their
                ' segmentation table filtered by UserInfo.idSeg; the datos fields only for
                ' PRICARIDs of the current segmentation; any other field from the whole table.
                If campoAgrupado = "SUBCANAL" Then
                    sql = "select DISTINCT SUBCANAL from [administracionOnline].dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "' order by 1"
                ElseIf campoAgrupado = "SUBSEG" Or campoAgrupado = "SEG" Then
                    sql = "select " & campoAgrupado & " from " & tablaCampoAgrupado & " where  ID_SEG='" & UserInfo.idSeg & "' group by " & campoAgrupado & " order by 1"
                ElseIf campoAgrupado = "cambio" Or campoAgrupado = "fuel" Or campoAgrupado = "traccion" Or campoAgrupado = "modelo" Or campoAgrupado = "marca + '|' + modelo" Or campoAgrupado = "bodytype" Then
                    sql = "select " & campoAgrupado & " from " & tablaCampoAgrupado & " a,(select PRICARID FROM SEG_ID_SEGMENTACIONES WHERE ID_SEG=" & UserInfo.idSeg & ") seg where a.PRICARID=seg.PRICARID group by " & campoAgrupado & " order by 1"
                Else
                    sql = "select " & campoAgrupado & " from " & tablaCampoAgrupado & " group by " & campoAgrupado & " order by 1"
                End If

                ds = WebDs.MyReader(sql, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                Dim encontrado As Boolean
                If ds.Tables("Table").Rows.Count > 0 Then
                    For i = 0 To ds.Tables("Table").Rows.Count - 1
                        encontrado = False
                        txt = ds.Tables("Table").Rows(i).Item(0).ToString
                        ' A value is added only if no saved item equals it exactly, so each value
                        ' can be offered to just one group.
                        For iX As Integer = 0 To UBound(listaSels)
                            If listaSels(iX) = txt Then
                                encontrado = True
                            End If
                        Next
                        If Not encontrado Then .Items.Add(txt)
                    Next

                End If

            End With

        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error rellenando list agrupados: " & ex.Message,"Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Commits the checkbox edit to the data row at once, so btnBorrar and btnEditar read the new
    ''' Check value without waiting for the cell to lose focus.
    ''' </summary>
    Private Sub ActualizaRegistroGrid()
    
        GridView2.PostEditor()

    End Sub
    Private Sub RellenarGrid()

        Dim dt As New DataTable
        Dim txtSql As String
        Dim repCheck As RepositoryItemCheckEdit
        Dim colCheck As DevExpress.XtraGrid.Columns.GridColumn

        Try
            ' Check is a constant bit 0, so every refill starts with all rows unchecked.
            txtSql = "Select convert(bit,0) as [Check], id as Agrupado,items as Items from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'  and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "' order by id"

            Dim ds As New DataSet : ds = WebDs.MyReader(txtSql, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            With Me.GridView2
                If ds.Tables("Table").Rows.Count > 0 Then

                    ' PopulateColumns creates the Check, Agrupado and Items columns that the
                    ' following lines look up by name; it runs only when the query returns rows.
                    .PopulateColumns(ds.Tables("Table"))

                    If repCheckAgrupado Is Nothing Then
                        repCheckAgrupado = New RepositoryItemCheckEdit

                        AddHandler repCheckAgrupado.EditValueChanged, AddressOf ActualizaRegistroGrid
                        Grid1.RepositoryItems.Add(repCheckAgrupado)
                    End If
                    repCheck = repCheckAgrupado

                    ' Asigna el estilo del checkbox
                    colCheck = Me.GridView2.Columns("Check")
                    colCheck.ColumnEdit = repCheck
                    colCheck.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                    colCheck.OptionsColumn.AllowEdit = True

                    Grid1.DataSource = ds
                    Grid1.DataMember = "Table"

                    .Columns("Check").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .Columns("Check").Width = 60

                    .Columns("Agrupado").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    .Columns("Agrupado").Width = 120

                    .Columns("Items").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    ' Items takes the grid width minus 200, which covers the 60 and 120 of the
                    ' other two columns plus a margin.
                    .Columns("Items").Width = Me.Grid1.Width - 200

                    .OptionsBehavior.Editable = True
                    .OptionsBehavior.ReadOnly = False
                    .OptionsView.ShowIndicator = False

                    .Columns("Agrupado").OptionsColumn.AllowEdit = False
                    .Columns("Items").OptionsColumn.AllowEdit = False

                End If

            End With

        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error rellenando grid agrupados: " & ex.Message,"Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Returns a SQL select item that maps the field to group names, such as trFuelAg= CASE  WHEN
    ''' fuel in  ('D') THEN 'Diesel' ... ELSE ... END, joining the sel fragments of all this user's
    ''' groups of that tipo. The parameter shadows the field of the same name. An unknown tipo
    ''' leaves the alias empty.
    ''' </summary>
    Public Function FillSqlAgrupados(tipoAgrupado As String) As String

        Dim sql As String = ""
        Try
            Dim tabla As String = ""
            Select Case tipoAgrupado
                Case "BODYTYPE" : tabla = "trBodyTypeAg"
                Case "CAMBIO" : tabla = "trCambioAg"
                Case "FUEL" : tabla = "trFuelAg"
                Case "TRACCION" : tabla = "trTraccionAg"
                Case "MODELO" : tabla = "trModeloAg"
                Case "CANALES" : tabla = "trCanalesAg"
                Case "SUBCANALES" : tabla = "trSubCanalesAg"
                Case "SUBSEGMENTOS" : tabla = "trSubSegmentosAg"
                Case "SEGMENTOS" : tabla = "trSegmentosAg"
                Case "MERCADOS" : tabla = "trMercadosAg"
            End Select

            Dim sqlC As String = "Select sel from administracionOnline.dbo.usrTramosOnline where  iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'  and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "'"

            Dim dsC As New DataSet : dsC = WebDs.MyReader(sqlC, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            ' Without saved groups it returns "", so the caller gets no CASE at all.
            If dsC.Tables("Table").Rows.Count = 0 Then
                sql = ""
                Return sql
            End If

            For i As Integer = 0 To dsC.Tables("Table").Rows.Count - 1
                sql = sql & dsC.Tables("Table").Rows(i).Item(0).ToString & " "
            Next

            sql = tabla & "= CASE " & sql
            ' Turns the double-quoted literals of the stored fragments into SQL single-quoted
            ' strings.
            sql = Replace(sql, """", "'")
            ' MODELO falls back to the plain modelo column; any other tipo falls back to the
            ' literal made of Chr(158) and " RESTO".
            If tipoAgrupado = "MODELO" Then
                sql = sql & "ELSE modelo END"
            Else
                sql = sql & "ELSE  '" & Chr(158) & " RESTO' END"
            End If

        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error construyendo sql agrupados: " & ex.Message,"Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return sql

    End Function

    ''' <summary>
    ''' Replaces the list with the items of one saved group and selects them all, so
    ''' GenerarSelectAgrupado then rebuilds that group from exactly those values.
    ''' </summary>
    Private Sub CargarAgrupado(IdAgr As String)

        Dim txt As String = ""

        Try
            Dim sql As String = "Select id,items from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'  and product='" & UserInfo.Product & "' and bbdd='" & UserInfo.DataBase & "' and tipo='" & tipoAgrupado & "' and Id='" & Replace(IdAgr, "'", "''") & "'"
            Dim i As Integer
            Dim listaSels() As String
            Dim ds As New DataSet : ds = WebDs.MyReader(sql, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To ds.Tables("Table").Rows.Count - 1
                    txt = txt & ds.Tables("Table").Rows(i).Item(1).ToString & ","
                Next

            End If

            If txt <> "" Then txt = txt.Substring(0, txt.Length - 1)
            txt = txt.Replace("""", "")
            listaSels = Split(txt, ",")

            LstAgrupados.Items.Clear()

            With LstAgrupados
                For iX As Integer = 0 To UBound(listaSels)
                    .Items.Add(listaSels(iX))
                    ' The list was cleared just before, so index iX is the item that was just
                    ' added.
                    .SetSelected(iX, True)
                Next
            End With

        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error cargando agrupados: " & ex.Message,"Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub


    ''' <summary>
    ''' Renames exactly one checked group to the text in txtNombreAgrupado and rewrites its sel
    ''' fragment with that name.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles BtnEditar.ItemClick

        Dim y As Integer = 0
        Try
            With Me.GridView2
                For i As Integer = 0 To .RowCount - 1
                    If .GetRow(i).Row("Check") = True Then
                        y = y + 1
                    End If
                Next

                ' Zero or several checked rows stop the edit before anything changes.
                If y <> 1 Then
                    XtraMessageBox.Show("Debe seleccionar un agrupado (solo uno)","Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If txtNombreAgrupado.Text = "" Then
                    XtraMessageBox.Show("Debe escribir un nombre para el agrupado","Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                For i As Integer = 0 To .RowCount - 1
                    If .GetRow(i).Row("Check") = True Then
                        ' Must run before GenerarSelectAgrupado, which reads the list selection it
                        ' sets.
                        CargarAgrupado(.GetRowCellValue(i, "Agrupado"))
                        ' Only Id and Sel change; the Items column is kept, because the reloaded
                        ' items are the same ones.
                        WebDs.MyReader("UPDATE administracionOnline.dbo.usrTramosOnline SET Id='" & Replace(txtNombreAgrupado.Text, "'", "''") & "',Sel='" & GenerarSelectAgrupado() & "' WHERE IDUSER='" & Replace(UserInfo.IdUser, "'", "''") & "' and PRODUCT='" & UserInfo.Product & "' and BBDD='" & UserInfo.DataBase & "' AND Id='" & Replace(Convert.ToString(.GetRowCellValue(i, "Agrupado")), "'", "''") & "' AND PASSUSER='" & Replace(UserInfo.PassUser, "'", "''") & "' and tipo='" & tipoAgrupado & "'", False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                    End If
                Next

            End With

            txtNombreAgrupado.Text = ""

            ' The list is rebuilt from the database, replacing the single group's items that
            ' CargarAgrupado put there.
            RellenarList()
            RellenarGrid()
        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error editando agrupados: " & ex.Message)
        End Try
    End Sub

    Private Sub lblChar_Click(sender As Object, e As EventArgs) Handles lblChar.Click
        ' Each click puts Chr(158) and a space before the current name, the same prefix
        ' FillSqlAgrupados uses for the RESTO label.
        txtNombreAgrupado.Text = Chr(158) & " " & txtNombreAgrupado.Text
    End Sub
End Class
