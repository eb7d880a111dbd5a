' Lists the networks stored in Redes_7 for the current UserInfo.Red value in a DevExpress grid,
' one row per network with the users linked to it through Redes_Usuarios, and deletes the networks
' the user ticks. Loading the form runs CargarGrid, which folds the joined query result into one
' row per ID_RED and binds it with a leading Boolean check column. Clicking a cell in that first
' column toggles its check, because the column itself is not editable. The delete button collects
' the checked ids and their user counts, asks for confirmation, passes the ids to EliminarRedes
' and then calls CargarGrid again so the grid shows the remaining networks.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports ZENVORIO.Funciones
Imports PELRAVEL_Base

Namespace SIMMIX_RED
Public Class frmBorradoRedes
    ''' <summary>
    ''' These strings serve as DataTable column names, grid field names and header captions all at
    ''' once, so renaming one changes the visible header and must still match every lookup in
    ''' CargarGrid and BarBtnBorrar_ItemClick.
    ''' </summary>
    Private columIdRed As String = "Id. Red"
    Private columCheck As String = "Check"
    Private columRed As String = "Red"
    Private columUsuarioCrea As String = "Creador"
    Private columFechaCrea As String = "Fecha de creación"
    Private columFechaMod As String = "Última modificación"
    Private columNumUsuarios As String = "Nº afectados"
    Private columUsuarios As String = "Usuarios afectados"

    Private Sub frmBorradoRedes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CargarGrid()
    End Sub

    Private Sub CargarGrid()
        Try
            Dim tableRedes As New DataTable
            With tableRedes
                .Columns.Add(columIdRed, GetType(String))
                .Columns.Add(columRed, GetType(String))
                .Columns.Add(columUsuarioCrea, GetType(String))
                .Columns.Add(columFechaCrea, GetType(String))
                .Columns.Add(columFechaMod, GetType(String))
                .Columns.Add(columNumUsuarios, GetType(String))
                .Columns.Add(columUsuarios, GetType(String))
            End With

            ' The left join keeps networks with no linked users as a single row whose
            ' nombre_usuario is DBNull, while a network with n linked users yields n rows;
            ' ordering by id_red keeps those rows next to each other, which the grouping loop
            ' below depends on. Apostrophes in UserInfo.Red are doubled so the value stays inside
            ' its SQL string literal.
            Dim query As String = "Select * from " &
            "(Select distinct ID_RED,NOMBRE,CREATE_USER,CREATE_DATE,LAST_MOD " &
            "from Redes_7 where EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "') r " &
            "Left Join " &
            "(select distinct ru.*,u.iduser as nombre_usuario " &
            "from Redes_Usuarios ru, " &
            "administracionOnline.dbo.usrkeysOnline u " &
            "where u.IdUnico = ru.ID_USER) a " &
            "on r.id_red = a.id_red " &
            "order by r.id_red "

            Dim dataSet As New DataSet
            dataSet = WebDs.MyReader(query, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

            ' idRedActual starts empty so the first result row always opens a new group;
            ' rowRedPrevia holds the group being built and is only added to tableRedes when the id
            ' changes or after the loop.
            Dim idRedActual As String = ""
            Dim numUsuarios As Integer = 0
            Dim rowRedPrevia As DataRow = tableRedes.NewRow

            For Each rowsRed As DataRow In dataSet.Tables(0).Rows
                ' Example: result rows (5, ana), (5, luis), (7, DBNull) give network 5 with count
                ' 2 and users "ana, luis", then network 7 with count 0 and an empty user list.
                If idRedActual <> rowsRed("ID_RED").ToString Then
                    If idRedActual <> "" Then tableRedes.Rows.Add(rowRedPrevia)
                    If rowsRed("nombre_usuario") Is DBNull.Value Then
                        numUsuarios = 0
                    Else
                        numUsuarios = 1
                    End If
                    rowRedPrevia = tableRedes.NewRow
                    rowRedPrevia(columIdRed) = rowsRed("ID_RED").ToString
                    rowRedPrevia(columRed) = rowsRed("NOMBRE").ToString
                    rowRedPrevia(columUsuarioCrea) = rowsRed("CREATE_USER").ToString
                    ' A DBNull date leaves the cell unset and therefore blank; otherwise it is
                    ' shown as short date plus short time in the current culture.
                    If rowsRed("CREATE_DATE") IsNot DBNull.Value Then rowRedPrevia(columFechaCrea) = Convert.ToDateTime(rowsRed("CREATE_DATE").ToString).ToShortDateString & " " & Convert.ToDateTime(rowsRed("CREATE_DATE").ToString).ToShortTimeString
                    If rowsRed("LAST_MOD") IsNot DBNull.Value Then rowRedPrevia(columFechaMod) = Convert.ToDateTime(rowsRed("LAST_MOD").ToString).ToShortDateString & " " & Convert.ToDateTime(rowsRed("LAST_MOD").ToString).ToShortTimeString
                    rowRedPrevia(columNumUsuarios) = numUsuarios.ToString
                    rowRedPrevia(columUsuarios) = rowsRed("nombre_usuario").ToString
                    idRedActual = rowsRed("ID_RED").ToString
                Else
                    ' This branch assumes rows for the same ID_RED arrive consecutively; without
                    ' the ORDER BY a network could appear several times with split counts and user
                    ' lists.
                    numUsuarios = numUsuarios + 1
                    rowRedPrevia(columNumUsuarios) = numUsuarios.ToString
                    rowRedPrevia(columUsuarios) += ", " & rowsRed("nombre_usuario").ToString
                End If
            Next
            ' Adds the last group, which the loop itself never adds; with an empty result
            ' idRedActual is still empty and nothing is added.
            If idRedActual <> "" Then tableRedes.Rows.Add(rowRedPrevia)

            ' dt1 copies tableRedes with a Boolean check column placed first, every row starting
            ' unchecked; being first gives that column handle 0, the value grvRedes_RowCellClick
            ' tests for.
            Dim dt1 As New DataTable
            dt1.Columns.Add(columCheck, GetType(Boolean))
            dt1.Columns.Add(columIdRed, GetType(String))
            dt1.Columns.Add(columRed, GetType(String))
            dt1.Columns.Add(columUsuarioCrea, GetType(String))
            dt1.Columns.Add(columFechaCrea, GetType(String))
            dt1.Columns.Add(columFechaMod, GetType(String))
            dt1.Columns.Add(columNumUsuarios, GetType(String))
            dt1.Columns.Add(columUsuarios, GetType(String))

            For Each rowUser As DataRow In tableRedes.Rows
                dt1.Rows.Add(False, rowUser(columIdRed).ToString, rowUser(columRed).ToString, rowUser(columUsuarioCrea).ToString, rowUser(columFechaCrea).ToString, rowUser(columFechaMod).ToString, rowUser(columNumUsuarios).ToString, rowUser(columUsuarios).ToString)
            Next

            ' PopulateColumns must run before the settings below, because each of them looks a
            ' grid column up by the name it got from dt1.
            grvRedes.PopulateColumns(dt1)

            Dim editor = New RepositoryItemCheckEdit()
            grdRedes.RepositoryItems.Add(editor)
            With grvRedes.Columns(columCheck)
                .Caption = " "
                .ColumnEdit = editor
                .Width = 50
                .OptionsColumn.AllowSize = False
                .Fixed = DevExpress.XtraGrid.Columns.FixedStyle.Left
                .ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                ' With editing off, the checkbox can only change through the toggle in
                ' grvRedes_RowCellClick.
                .OptionsColumn.AllowEdit = False
            End With
            grvRedes.Columns(columRed).OptionsColumn.AllowEdit = False
            grvRedes.Columns(columRed).Caption = columRed
            grvRedes.Columns(columRed).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columRed).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columUsuarioCrea).OptionsColumn.AllowEdit = False
            grvRedes.Columns(columUsuarioCrea).Caption = columUsuarioCrea
            grvRedes.Columns(columUsuarioCrea).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columUsuarioCrea).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columFechaCrea).OptionsColumn.AllowEdit = False
            grvRedes.Columns(columFechaCrea).Caption = columFechaCrea
            grvRedes.Columns(columFechaCrea).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columFechaCrea).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columFechaMod).OptionsColumn.AllowEdit = False
            grvRedes.Columns(columFechaMod).Caption = columFechaMod
            grvRedes.Columns(columFechaMod).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columFechaMod).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columNumUsuarios).OptionsColumn.AllowEdit = False
            grvRedes.Columns(columNumUsuarios).Caption = columNumUsuarios
            grvRedes.Columns(columNumUsuarios).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columNumUsuarios).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columUsuarios).OptionsColumn.AllowEdit = False
            grvRedes.Columns(columUsuarios).Caption = columUsuarios
            grvRedes.Columns(columUsuarios).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
            grvRedes.Columns(columUsuarios).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            ' The user list column is hidden here and shown instead as a preview line under each
            ' row; RowAutoHeight lets long lists wrap.
            grvRedes.Columns(columUsuarios).Visible = False

            grdRedes.DataSource = dt1
            grvRedes.Columns(columIdRed).Visible = False

            grvRedes.PreviewFieldName = columUsuarios
            grvRedes.OptionsView.RowAutoHeight = True
            grvRedes.OptionsView.ShowPreview = True
            grvRedes.OptionsView.ShowHorizontalLines = True
            grvRedes.OptionsView.ShowPreviewRowLines = True
            grvRedes.OptionsView.ShowVerticalLines = False

        Catch ex As Exception
            MsgBox("Error al cargar el grid de redes", MsgBoxStyle.Information, "Simmix")
        End Try
    End Sub

    Private Sub grvRedes_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles grvRedes.RowCellClick
        ' Only column handle 0, the check column, reacts: its current value is read from the
        ' underlying DataRow and the opposite value is written back through the focused row.
        Select Case e.Column.ColumnHandle
            Case 0
                If CType(grvRedes.GetRow(e.RowHandle), DataRowView).Row(e.Column.FieldName) = True Then
                    grvRedes.SetFocusedRowCellValue(e.Column.FieldName, False)
                Else
                    grvRedes.SetFocusedRowCellValue(e.Column.FieldName, True)
                End If
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub BarBtnBorrar_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnBorrar.ItemClick
        Try
            Dim idBorrar As List(Of String) = New List(Of String)
            Dim numUsuariosAfectados As Integer = 0

            ' Row handles 0 to RowCount - 1 are walked in order, and each checked row supplies its
            ' id and its user count.
            For i As Integer = 0 To grvRedes.RowCount - 1
                Dim row As DataRowView = CType(grvRedes.GetRow(i), DataRowView)
                If row.Row(columCheck) = True Then
                    Dim idRow As String = row.Row(columIdRed)
                    ' An id is added, and its count summed, only when ExisteId returns False for
                    ' it and the list gathered so far.
                    If Not ExisteId(idRow, idBorrar) Then
                        idBorrar.Add(idRow)
                        ' Counts are summed per network, so a user linked to two selected networks
                        ' is counted twice in the warning.
                        If row.Row(columNumUsuarios) IsNot DBNull.Value Then numUsuariosAfectados = numUsuariosAfectados + Convert.ToInt32(row.Row(columNumUsuarios).ToString)
                    End If
                End If
            Next

            ' With nothing checked the handler returns without a message; both prompts make No the
            ' default button, so pressing Enter cancels.
            If idBorrar.Count > 0 Then
                If numUsuariosAfectados > 0 Then
                    If MessageBox.Show("Las redes que ha seleccionado para eliminar están siendo utilizadas por " & numUsuariosAfectados & " usuarios, ¿está seguro que quiere continuar?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    If MessageBox.Show("¿Está seguro que quiere eliminar las redes seleccionadas?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
            Else
                Exit Sub
            End If

            ' EliminarRedes catches and shows its own exceptions, so control always comes back
            ' here and the grid is reloaded and the notice shown whatever its outcome.
            EliminarRedes(idBorrar)
            CargarGrid()
            MostrarInfo("Simmix", "Red borrada corretamente.", Me)
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            MessageBox.Show("No se han podido eliminar todas las redes seleccionadas." & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ids are converted with CInt before the query is built, so a non-numeric id raises inside the
    ''' Try before any call is made. Networks for which esRedOficial returns True are skipped and
    ''' reported once after the rest are deleted. For every other id, its rows in Redes_Usuarios are
    ''' deleted before its row in Redes_7, and all statements go out together in one batch.
    ''' </summary>
    Private Sub EliminarRedes(ByVal lista As List(Of String))
        Dim query As String = ""
        Try
            Dim algunaOficial As Boolean = False
            For i As Integer = 0 To lista.Count - 1
                If ZENVORIO.Funciones.esRedOficial(CInt(lista(i).ToString)) Then
                    algunaOficial = True
                Else
                    query += "Delete from Redes_Usuarios where ID_RED = " & lista(i).ToString & " "
                    query += "Delete from Redes_7 where ID_RED = " & lista(i).ToString & " "
                End If
            Next
            ' When every selected network is official the query stays empty and no call is made at
            ' all.
            If query.Length > 0 Then WebDs.MyReader(query, False, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
            If algunaOficial Then
                XtraMessageBox.Show("No se puede borrar redes oficiales", "Simmix", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            MessageBox.Show("Error al eliminar red" & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
End Namespace
