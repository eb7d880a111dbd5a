' Shows the result of a population query in a DevExpress grid and can export it as a printed
' report. Load marks the form open in the shared FormsOpen flags and calls CargarGrid, which runs
' the public sqlPob text through WebDs and binds the returned "Pob" table; FormClosing clears the
' flag. sqlPob must be set before the form loads, because it is read only during Load. The export
' button wraps the grid in a composite print link whose header and footer handlers draw a title
' and page numbering, shows a preview, then disposes the print objects.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports PELRAVEL_Base

Public Class frmGridPoblacion
    ''' <summary>
    ''' Query text sent to the statistics service; it stays empty unless the caller assigns it
    ''' before the form is shown.
    ''' </summary>
    Public sqlPob As String = ""

    Private Sub frmGridPoblacion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the flag set in Load, so FormsOpen stops reporting this grid as open.
        FormsOpen.GridPoblacion = False
    End Sub

    Private Sub frmGridPoblacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FormsOpen.GridPoblacion = True

        Cursor.Current = Cursors.WaitCursor
        CargarGrid()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub CargarGrid()
        Try
            Dim ds As New DataSet
            ' The result table is requested under the name "Pob", and the lookups below must use
            ' the same name.
            ds = WebDs.MyReaderEstatistics(sqlPob, True, "YOUR_SERVICE_PASSWORD", "Pob", UserInfo.DataBase)
            With Me.grvDatos
                ' With no columns left, the grid builds its columns from the newly bound table
                ' instead of keeping those from an earlier binding.
                .Columns.Clear()
            End With

            Me.grdDatos.DataSource = ds.Tables("Pob")
            Me.grdDatos.RefreshDataSource()
            ' A missing table binds the grid to Nothing, leaving it empty, and the user is warned
            ' after that binding.
            If ds.Tables("Pob") Is Nothing Then
                MessageBox.Show("No se encontraron datos de población.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The wait cursor is reset before the error box appears, so it does not stay busy
            ' during the message.
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub composLink_CreateMarginalFooterArea(sender As Object, e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        ' Two bricks share the same 75 by 50 area: fixed text centred, and "Page x of y" aligned
        ' right with a top border.
        Dim PageInfoBrick1 As DevExpress.XtraPrinting.PageInfoBrick = e.Graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.None, "SIMMIX" & Chr(174), Color.Black, New RectangleF(0, 0, 75, 50), DevExpress.XtraPrinting.BorderSide.None)
        PageInfoBrick1.Font = New Font("Arial", 8, FontStyle.Bold)
        PageInfoBrick1.Alignment = DevExpress.XtraPrinting.BrickAlignment.Center
        Dim PageInfoBrick2 As DevExpress.XtraPrinting.PageInfoBrick = e.Graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.NumberOfTotal, "Page {0} of {1}", Color.Black, New RectangleF(0, 0, 75, 50), DevExpress.XtraPrinting.BorderSide.Top)
        PageInfoBrick2.Font = New Font("Arial", 8, FontStyle.Bold)
        PageInfoBrick2.Alignment = DevExpress.XtraPrinting.BrickAlignment.Far
    End Sub
    Private Sub composLink_CreateMarginalHeaderArea(sender As Object, e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        ' The title spans the full printable width, with a rule drawn beneath it.
        Dim PageInfoBrick1 As DevExpress.XtraPrinting.PageInfoBrick = e.Graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.None, "Informe de población", Color.Black, New RectangleF(0, 0, e.Graph.ClientPageSize.Width, 25), DevExpress.XtraPrinting.BorderSide.Bottom)
        PageInfoBrick1.Font = New Font("Arial", 14, FontStyle.Bold)
        PageInfoBrick1.Alignment = DevExpress.XtraPrinting.BrickAlignment.Center
    End Sub

    Private Sub BtnExportar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportar.ItemClick
        Dim composLink As New DevExpress.XtraPrintingLinks.CompositeLink(New DevExpress.XtraPrinting.PrintingSystem())
        AddHandler composLink.CreateMarginalFooterArea, AddressOf composLink_CreateMarginalFooterArea
        AddHandler composLink.CreateMarginalHeaderArea, AddressOf composLink_CreateMarginalHeaderArea
        Dim SubReportLink As New DevExpress.XtraPrinting.PrintableComponentLink
        Dim Link As New DevExpress.XtraPrinting.Link
        With SubReportLink
            .Component = Me.grdDatos
        End With

        ' Links print in the order they are added, so the grid follows the first link.
        composLink.Links.Add(Link)
        composLink.Links.Add(SubReportLink)
        composLink.EnablePageDialog = True
        composLink.Landscape = False
        With composLink.Margins
            .Left = 50
            .Right = 50
            .Top = 50
            .Bottom = 60
        End With
        ' The preview is modal, so the disposal below runs only after the user closes it.
        composLink.ShowRibbonPreviewDialog(Me.LookAndFeel)
        ' The printing system is captured first so it can still be disposed after the composite
        ' link.
        Dim ps As DevExpress.XtraPrinting.PrintingSystemBase = composLink.PrintingSystem
        SubReportLink.Dispose()
        Link.Dispose()
        composLink.Dispose()
        ps.Dispose()
    End Sub

    Private Sub BarBtnCerrar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnCerrar.ItemClick
        Me.Close()
        Me.Dispose()
    End Sub


    Private Sub grvDatos_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles grvDatos.RowStyle

    End Sub
End Class
