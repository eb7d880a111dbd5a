' Lists the segmentations stored for the current UserInfo.Segm value in a grid, lets the user tick
' some of them, and deletes the ticked ones along with their user links. CargarGrid runs on load
' and again after each delete; it turns the joined query result into one grid row per
' segmentation. RowCellClick flips the tick column, which the grid does not let users edit
' directly. BarBtnBorrar collects the ticked ids, asks for confirmation, then hands them to
' EliminarSegmentaciones, which sends a single batch of deletes.
Imports SIMMIX.Declaraciones
Imports SIMMIX.Funciones
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL_Base

Namespace SIMMIX_SEG
Public Class frmSegBorrar


    ''' <summary>
    ''' Each of these strings serves as the DataTable column name, the grid field name and the
    ''' visible caption, so changing one changes all three.
    ''' </summary>
    Dim columIdSeg As String = "Id. Seg."
    Dim columCheck As String = "Check"
    Dim columNombre As String = "Segmentación"
    Dim columUsuarioCrea As String = "Creador"
    Dim columFechaCrea As String = "Fecha de creación"
    Dim columFechaMod As String = "Última modificación"
    Dim columNumUsuarios As String = "Nº afectados"
    Dim columUsuarios As String = "Usuarios afectados"
 

    Private Sub frmSegBorrar_Load(sender As Object, e As EventArgs) Handles Me.Load
        CargarGrid()
    End Sub

    ''' <summary>
    ''' Runs on load and after every successful delete, so each call rebuilds both tables and
    ''' repopulates the grid from scratch.
    ''' </summary>
    Private Sub CargarGrid()

        Try
            Dim dt As New DataTable
            With dt
                .Columns.Add(columIdSeg, GetType(String))
                .Columns.Add(columNombre, GetType(String))
                .Columns.Add(columUsuarioCrea, GetType(String))
                .Columns.Add(columFechaCrea, GetType(String))
                .Columns.Add(columFechaMod, GetType(String))
                .Columns.Add(columNumUsuarios, GetType(String))
                .Columns.Add(columUsuarios, GetType(String))
            End With

            ' Left-joins each segmentation to its linked users, which gives one result row per
            ' user, or a single row with a null nombre_usuario when it has none. The ORDER BY on
            ' ID_SEG keeps rows of the same segmentation next to each other, and the grouping loop
            ' below depends on that.
            Dim sql As String = "Select * " &
                    "from (" &
                    "Select distinct ID_SEG,NOMBRE,CREATE_USER,CREATE_DATE,LAST_MOD " &
                    "from Segmentaciones where EMPRESA = '" & Replace(UserInfo.Segm, "'", "''") & "') r " &
                    "Left Join " &
                    "(select distinct ru.*,u.iduser as nombre_usuario from Segmentaciones_Usuarios ru, " &
                    "administracionOnline.dbo.usrkeysOnline u where u.IdUnico = ru.ID_USER) a " &
                    "on r.ID_SEG = a.ID_SEG order by r.ID_SEG "

            Dim ds As New DataSet
            ds = WebDs.MyReader(sql, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)


            ' segmenta holds the ID_SEG currently being grouped; an empty value means no group has
            ' started yet.
            Dim segmenta As String = ""
            Dim contadorUsuarios As Integer = 0
            Dim dr As DataRow = dt.NewRow()
            ' Merges the rows for each ID_SEG into one row of dt. For example, segmentation 5 with
            ' users A and B arrives as two rows: the first sets the count to 1 and the list to
            ' "A", the second raises them to 2 and "A, B".
            For Each drdatos As DataRow In ds.Tables(0).Rows
                If segmenta <> drdatos.Item("ID_SEG").ToString() Then
                    ' A new ID_SEG closes the previous group, so the pending row is added only
                    ' after at least one group exists.
                    If segmenta <> "" Then
                        dt.Rows.Add(dr)
                    End If
                    ' A segmentation with no users still returns one left-join row, so its count
                    ' begins at 0 instead of 1.
                    If drdatos.Item("nombre_usuario") Is DBNull.Value Then contadorUsuarios = 0 Else contadorUsuarios = 1
                    dr = dt.NewRow()
                    dr.Item(columIdSeg) = drdatos.Item("ID_SEG").ToString()
                    dr.Item(columNombre) = drdatos.Item("NOMBRE").ToString()
                    dr.Item(columUsuarioCrea) = drdatos.Item("CREATE_USER").ToString()
                    ' Dates are shown as culture-dependent short date plus short time; null dates
                    ' leave the cell empty.
                    If drdatos.Item("CREATE_DATE") IsNot DBNull.Value Then dr.Item(columFechaCrea) = Convert.ToDateTime(drdatos.Item("CREATE_DATE").ToString()).ToShortDateString() & " " & Convert.ToDateTime(drdatos.Item("CREATE_DATE").ToString()).ToShortTimeString()
                    If drdatos.Item("LAST_MOD") IsNot DBNull.Value Then dr.Item(columFechaMod) = Convert.ToDateTime(drdatos.Item("LAST_MOD").ToString()).ToShortDateString() & " " & Convert.ToDateTime(drdatos.Item("LAST_MOD").ToString()).ToShortTimeString()
                    dr.Item(columNumUsuarios) = contadorUsuarios.ToString()
                    ' When the user is DBNull this stores an empty string, so a segmentation with
                    ' no users shows an empty list.
                    dr.Item(columUsuarios) = drdatos.Item("nombre_usuario").ToString()
                    segmenta = drdatos.Item("ID_SEG").ToString()
                Else
                    contadorUsuarios = contadorUsuarios + 1
                    dr.Item(columNumUsuarios) = contadorUsuarios.ToString()
                    dr.Item(columUsuarios) += ", " + drdatos.Item("nombre_usuario").ToString()
                End If
            Next
            ' The last group has no following ID_SEG to close it, so it is added here. Skipping
            ' this step would drop the final segmentation.
            If segmenta <> "" Then
                dt.Rows.Add(dr)
            End If

            ' dtgrid is a copy of dt with a leading Boolean tick column set to False. Because it
            ' comes first, it becomes column handle 0, which RowCellClick tests.
            Dim dtgrid As New DataTable
            dtgrid.Columns.Add(columCheck, GetType(Boolean))
            dtgrid.Columns.Add(columIdSeg, GetType(String))
            dtgrid.Columns.Add(columNombre, GetType(String))
            dtgrid.Columns.Add(columUsuarioCrea, GetType(String))
            dtgrid.Columns.Add(columFechaCrea, GetType(String))
            dtgrid.Columns.Add(columFechaMod, GetType(String))
            dtgrid.Columns.Add(columNumUsuarios, GetType(String))
            dtgrid.Columns.Add(columUsuarios, GetType(String))
            For Each dr2 As DataRow In dt.Rows
                dtgrid.Rows.Add(False, dr2(columIdSeg).ToString(), dr2(columNombre).ToString(), dr2(columUsuarioCrea).ToString(), dr2(columFechaCrea).ToString(), dr2(columFechaMod).ToString(), dr2(columNumUsuarios).ToString(), dr2(columUsuarios).ToString())
            Next
            grvRedes.PopulateColumns(dtgrid)
            ' Setting AllowEdit to False on the tick column blocks direct editing, so toggling
            ' happens only through RowCellClick.
            Dim chkverif1 As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            grdRedes.RepositoryItems.Add(chkverif1)
            With grvRedes.Columns.Item(columCheck)
                .Caption = " "
                .ColumnEdit = chkverif1
                .Width = 50
                .OptionsColumn.AllowSize = False
                .Fixed = FixedStyle.Left
                .ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
                .OptionsColumn.AllowEdit = False
            End With
            grvRedes.Columns.Item(columNombre).OptionsColumn.AllowEdit = False
            grvRedes.Columns.Item(columNombre).Caption = columNombre
            grvRedes.Columns.Item(columNombre).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columNombre).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columUsuarioCrea).OptionsColumn.AllowEdit = False
            grvRedes.Columns.Item(columUsuarioCrea).Caption = columUsuarioCrea
            grvRedes.Columns.Item(columUsuarioCrea).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columUsuarioCrea).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columFechaCrea).OptionsColumn.AllowEdit = False
            grvRedes.Columns.Item(columFechaCrea).Caption = columFechaCrea
            grvRedes.Columns.Item(columFechaCrea).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columFechaCrea).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columFechaMod).OptionsColumn.AllowEdit = False
            grvRedes.Columns.Item(columFechaMod).Caption = columFechaMod
            grvRedes.Columns.Item(columFechaMod).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columFechaMod).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columNumUsuarios).OptionsColumn.AllowEdit = False
            grvRedes.Columns.Item(columNumUsuarios).Caption = columNumUsuarios
            grvRedes.Columns.Item(columNumUsuarios).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columNumUsuarios).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columUsuarios).OptionsColumn.AllowEdit = False
            grvRedes.Columns.Item(columUsuarios).Caption = columUsuarios
            grvRedes.Columns.Item(columUsuarios).AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvRedes.Columns.Item(columUsuarios).AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            ' The user list is hidden as a column but comes back as the preview text below each
            ' row through PreviewFieldName.
            grvRedes.Columns.Item(columUsuarios).Visible = False
            grdRedes.DataSource = dtgrid
            grvRedes.Columns.Item(columIdSeg).Visible = False
            grvRedes.PreviewFieldName = columUsuarios
            grvRedes.OptionsView.RowAutoHeight = True
            grvRedes.OptionsView.ShowPreview = True
            grvRedes.OptionsView.ShowHorizontalLines = True
            grvRedes.OptionsView.ShowPreviewRowLines = True
            grvRedes.OptionsView.ShowVerticalLines = False
        Catch ex As Exception
            MsgBox("Error al cargar el grid de segmentaciones", MsgBoxStyle.Information, "Simmix")
        End Try

    End Sub

    ''' <summary>
    ''' Column handle 0 is the tick column, per the column order of dtgrid. A click flips its value
    ''' in the underlying DataRow, and clicks on any other column do nothing.
    ''' </summary>
    Private Sub grvRedes_RowCellClick(sender As Object, e As RowCellClickEventArgs) Handles grvRedes.RowCellClick
        'Seleccionar la fila como checkbox
        Select Case e.Column.ColumnHandle
            Case 0
                If CType(grvRedes.GetRow(e.RowHandle), DataRowView).Row(e.Column.FieldName) = True Then
                    grvRedes.SetFocusedRowCellValue(e.Column.FieldName, False)
                Else
                    grvRedes.SetFocusedRowCellValue(e.Column.FieldName, True)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Checks only rows the view currently lists (0 to RowCount - 1), so rows hidden by a filter
    ''' are never deleted, even if ticked.
    ''' </summary>
    Private Sub BarBtnBorrar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnBorrar.ItemClick
        Try

            Dim lista As List(Of String) = New List(Of String)()
            Dim totalUsuarios As Integer = 0
            For x As Integer = 0 To grvRedes.RowCount - 1
                Dim row As DataRowView = CType(grvRedes.GetRow(x), DataRowView)
                If row.Row.Item(columCheck) = True Then
                    Dim idSeg As String = row.Row.Item(columIdSeg)
                    ' ExisteId is asked whether idSeg is already in the list, so that a
                    ' segmentation's user count is added at most once.
                    If Not (Funciones.ExisteId(idSeg, lista)) Then
                        lista.Add(idSeg)
                        ' Adds up the displayed user counts. For example, ticking segmentations
                        ' with 3 and 0 users gives 3, which leads to the warning dialog that names
                        ' 3 users.
                        If row.Row.Item(columNumUsuarios) IsNot DBNull.Value Then totalUsuarios += Convert.ToInt32(row.Row.Item(columNumUsuarios).ToString())
                    End If
                End If
            Next

            ' Nothing ticked means the method leaves without any message.
            If lista.Count > 0 Then
                If (totalUsuarios > 0) Then
                    ' Both dialogs default to the second button (No), so pressing Enter cancels
                    ' the delete.
                    If MessageBox.Show("Las segmentaciones que ha seleccionado para eliminar están siendo utilizadas por " & totalUsuarios & " usuarios, ¿está seguro que quiere continuar?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Sub
                    End If
                Else
                    If MessageBox.Show("¿Está seguro que quiere eliminar las segmentaciones seleccionadas?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Sub
                    End If
                End If
            Else
                Exit Sub
            End If


            ' EliminarSegmentaciones shows its own errors and rethrows them, so the reload and
            ' the success message below run only when the delete succeeds.
            EliminarSegmentaciones(lista)
            ' The grid is rebuilt, so all ticks are cleared and deleted segmentations disappear.
            CargarGrid()


            Funciones.MostrarInfo("Simmix_SEG", "Segmentación borrada corretamente.", Me)

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Gets both the rethrown delete error and any error from reloading or the info
            ' message, and shows the exception text.
            MessageBox.Show("No se han podido eliminar todas las segmentaciones seleccionadas." + vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a single SQL batch holding two deletes per id and sends it in one WebDs.MyReader
    ''' call. The caller depends on the rethrow to skip its success path.
    ''' </summary>
    Private Sub EliminarSegmentaciones(lista As List(Of String))
        Dim sql As String = ""
        Try
            For x As Integer = 0 To lista.Count - 1
                ' The link rows in Segmentaciones_Usuarios are deleted before the Segmentaciones
                ' row for each id. For ids "7" and "9", the batch holds four statements in the
                ' order links 7, segmentation 7, links 9, segmentation 9.
                sql = sql + "Delete from Segmentaciones_Usuarios where ID_SEG = '" + Replace(lista(x).ToString, "'", "''") + "' "
                sql = sql + "Delete from Segmentaciones where ID_SEG = '" + Replace(lista(x).ToString, "'", "''") + "' "
            Next

            ' An empty list gives an empty string, and no request is sent.
            If sql.Length > 0 Then
                WebDs.MyReader(sql, False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al eliminar segmentación" + vbCrLf + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Throw keeps the original exception, so BarBtnBorrar shows its own error message as
            ' well and skips the reload.
            Throw
        End Try
    End Sub


End Class
End Namespace
