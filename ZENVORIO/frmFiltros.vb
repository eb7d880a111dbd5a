''' <summary>
''' Shows another grid's data in a popup grid. On load, this form's grid is bound to the data source
''' of GridInfo. When the form closes, GridInfo is disposed, so GridInfo must be set before the form
''' loads. Rows whose Dato text contains a section marker are drawn as gray, bold, underlined
''' headers. Double-clicking a row with a non-empty Valor shows its Dato and Valor in a message box.
''' </summary>
Public Class frmFiltros

    Public GridInfo As DevExpress.XtraGrid.GridControl = Nothing

    Private Sub frmFiltros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This disposes the caller's grid, not this form's own grid, and depends on GridInfo
        ' having been set since it starts as Nothing.
        GridInfo.Dispose()
    End Sub

    Private Sub frmFiltros_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Both grids now share one data source object, and the view expects it to supply Dato and
        ' Valor columns.
        GridControl1.DataSource = GridInfo.DataSource

        GridView1.Columns("Dato").BestFit()

        GridControl1.Visible = True

    End Sub

    Private Sub GridControl1_DoubleClick(sender As Object, e As EventArgs) Handles GridControl1.DoubleClick
        Cursor.Current = Cursors.WaitCursor
        ' Only the first selected row is read, and a row whose Valor displays as empty text shows
        ' no message.
        If GridView1.SelectedRowsCount > 0 AndAlso GridView1.GetRowCellDisplayText(GridView1.GetSelectedRows(0), "Valor") <> "" Then
            MsgBox("** " & GridView1.GetRowCellDisplayText(GridView1.GetSelectedRows(0), "Dato") & _
                   vbNewLine & vbNewLine & GridView1.GetRowCellDisplayText(GridView1.GetSelectedRows(0), "Valor"), , "Simmix")
        End If
    End Sub

    Public Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle

        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = sender

        ' Negative row handles belong to non-data rows, so no Dato text is read for them.
        If e.RowHandle >= 0 Then

            Dim myValor As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("Dato"))

            ' Each marker check is independent and applies the same style, so text containing
            ' several markers ends up styled exactly as with one.
            If myValor.Contains("* FECHAS") Then
                e.Appearance.BackColor = Color.LightGray
                e.Appearance.BackColor2 = Color.DarkGray
                ' The new font copies the row's current font and adds bold and underline.
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold Or FontStyle.Underline)
            End If

            If myValor.Contains("* PRODUCTO") Then
                e.Appearance.BackColor = Color.LightGray
                e.Appearance.BackColor2 = Color.DarkGray
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold Or FontStyle.Underline)
            End If

            If myValor.Contains("* TERRITORIO") Then
                e.Appearance.BackColor = Color.LightGray
                e.Appearance.BackColor2 = Color.DarkGray
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold Or FontStyle.Underline)
            End If

            If myValor.Contains("* CANALES") Then
                e.Appearance.BackColor = Color.LightGray
                e.Appearance.BackColor2 = Color.DarkGray
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold Or FontStyle.Underline)
            End If

            If myValor.Contains("* Cl.IDAE") Then
                e.Appearance.BackColor = Color.LightGray
                e.Appearance.BackColor2 = Color.DarkGray
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold Or FontStyle.Underline)
            End If

            If myValor.Contains("* Inf.Adicional") Then
                e.Appearance.BackColor = Color.LightGray
                e.Appearance.BackColor2 = Color.DarkGray
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold Or FontStyle.Underline)
            End If

        End If

    End Sub

    Private Sub GridControl1_DragDrop(sender As Object, e As DragEventArgs) Handles GridControl1.DragDrop

    End Sub

End Class
