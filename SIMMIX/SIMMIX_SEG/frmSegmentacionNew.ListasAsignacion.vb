' Fills the assignment filter lists of the segmentation form and keeps them consistent as the user
' narrows a selection. RellenarLstAsigMercado loads the market list from the database. Each
' MouseUp handler on a list empties every list that comes after it in one fixed chain, from
' Segmento down to Version. It then builds one filter string from the current selections, reloads
' the emptied lists with it and refreshes the assignment grid. The two caption click handlers
' rearrange the right-hand column to show either the model-year and series lists or the body-type
' list, and fill only those that have nothing selected.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraCharts.Native
Imports PELRAVEL_Base
Imports SIMMIX.Declaraciones

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Rutines"

    ''' <summary>
    ''' Loads the market names into Dev_lstAsigMercado and shows the assignment grid. The query
    ''' depends on rgSeg: index 1 lists only markets that have matching rows in the current
    ''' segmentation, and any other index lists every market the user has. Both forms filter on the
    ''' user's id, password field, product and database, and sort by posmercado. Each string value
    ''' has its single quotes doubled, so O'Neil is sent as O''Neil and stays inside its literal.
    ''' </summary>
    Private Sub RellenarLstAsigMercado()
        Dim SQL As String = ""

        ' In this mode the markets are limited to those present in SEG_ID for this segmentation
        ' (idSeg and IdUnico), joined through PRICARID to a copy of datos.
        If rgSeg.SelectedIndex = 1 Then
            ' Copies datos into the temp table #datosD and appends UserInfo.strUpdateModelos
            ' directly after it, then runs the final select in the same batch. No space is added
            ' before "select distinct", so whatever that field holds must end in a way that keeps
            ' the SQL valid. DISTINCT over mercado and posMercado collapses the many data rows per
            ' market to one.
            SQL = "select * into #datosD from datos " & UserInfo.strUpdateModelos & "select distinct " & _
            "m.mercado,posMercado " & _
            "from administracionOnline.dbo.usrMercadosOnline m,SEG_ID AS SEG_ID,#datosD d " & _
            "where m.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and m.passuser='" & Replace(UserInfo.PassUser, "'", "''") & _
            "' and m.Product='" & Replace(UserInfo.Product, "'", "''") & "' and m.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & _
            "' and d.PRICARID=SEG_ID.PRICARID and SEG_ID.MERCADO=m.MERCADO AND SEG_ID.SEG='####'" & _
            " AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & _
            "' order by posmercado"
        Else
            ' Any other rgSeg index takes every market configured for the user, with no
            ' segmentation join.
            SQL = "select mercado from administracionOnline.dbo.usrMercadosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & _
            "' and passuser='" & Replace(UserInfo.PassUser, "'", "''") & _
            "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado"
        End If


        Dim oDsMk As New DataSet()
        ' The result is read from a table named "Table" in the returned DataSet. Column 0 is the
        ' market name in both query forms, so posMercado in the first form only affects the order.
        oDsMk = WebDs.MyReader(SQL, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

        ' The grid is made visible as soon as the markets are loaded, before anything is selected.
        grdAsignacion.Visible = True

        ' The list is cleared first so that calling this again does not duplicate markets.
        Dev_lstAsigMercado.Items.Clear()
        ' With zero rows the list stays empty, and the deselect loop below has nothing to do.
        If oDsMk.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To oDsMk.Tables("Table").Rows.Count - 1
                Dev_lstAsigMercado.Items.Add(oDsMk.Tables("Table").Rows(i)(0).ToString)
            Next

        End If

        ' Every market starts unselected. The filter chain only runs when the user clicks a market
        ' and its MouseUp handler fires.
        For i As Integer = 0 To Dev_lstAsigMercado.ItemCount - 1
            Dev_lstAsigMercado.SetSelected(i, False)
        Next


    End Sub


    ''' <summary>
    ''' Market is the head of the filter chain, so a click here empties and reloads all 20 lists
    ''' below it, from Segmento to Version, and refreshes the grid. Each handler below follows the
    ''' same four steps with a shorter tail of the chain. For example, clicking Marca affects only
    ''' the 17 lists from Modelo to Version, and Segmento and Subsegmento keep their items and
    ''' selections.
    ''' </summary>
    Private Sub Dev_LstAsigMercado_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigMercado.MouseUp
        ' A wait cursor is shown during the database work and reset to Default as the last
        ' statement.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        ' The list order must match the chain order used by every handler. A list placed in the
        ' wrong position would be cleared by clicks that should leave it alone.
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigSegmento)
        otras.Add(Dev_lstAsigSubsegmento)
        otras.Add(Dev_lstAsigMarca)
        otras.Add(Dev_lstAsigModelo)
        otras.Add(Dev_lstAsigModelYear)
        otras.Add(Dev_lstAsigSerieAnio)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        ' The downstream lists are emptied before ComprobarFiltros runs, so any selection they
        ' held is gone when the filter is built.
        VaciarListBox(otras)
        ' strWhere starts empty and is handed to ComprobarFiltros. The same variable then goes to
        ' both loaders below, so the lists and the grid share one filter.
        ComprobarFiltros(strWhere)
        ' Only the lists in otras are refilled, and the clicked list and those above it keep their
        ' current items.
        CargarListBox(strWhere, otras)
        ' The grid is refreshed with the same filter and with the form's shared todasMarcadas
        ' value, which this file reads but never sets.
        CargarGridAsignacion(strWhere, todasMarcadas)
        ' Restored last so the wait cursor covers the list and grid reloads.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Segmento follows Mercado in the chain. A click empties and reloads the 19 lists from
    ''' Subsegmento to Version, then refreshes the grid.
    ''' </summary>
    Private Sub Dev_lstAsigSegmento_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigSegmento.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigSubsegmento)
        otras.Add(Dev_lstAsigMarca)
        otras.Add(Dev_lstAsigModelo)
        otras.Add(Dev_lstAsigModelYear)
        otras.Add(Dev_lstAsigSerieAnio)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Subsegmento click: the 18 lists from Marca to Version are emptied, refilled with the new
    ''' filter and the grid is refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigSubsegmento_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigSubsegmento.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigMarca)
        otras.Add(Dev_lstAsigModelo)
        otras.Add(Dev_lstAsigModelYear)
        otras.Add(Dev_lstAsigSerieAnio)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Marca click: the 17 lists from Modelo to Version are reloaded. Market, segment and
    ''' subsegment selections stay untouched and still shape the filter.
    ''' </summary>
    Private Sub Dev_LstAsigMarca_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigMarca.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigModelo)
        otras.Add(Dev_lstAsigModelYear)
        otras.Add(Dev_lstAsigSerieAnio)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Modelo click: the 16 lists from ModelYear to Version are reloaded, then the grid is
    ''' refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigModelo_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigModelo.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigModelYear)
        otras.Add(Dev_lstAsigSerieAnio)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' ModelYear click: the 15 lists from SerieAnio to Version are reloaded. SerieAnio and SerieMes
    ''' are in the chain even while they are hidden, so they stay consistent with the filter before
    ''' they are shown.
    ''' </summary>
    Private Sub Dev_lstAsigModelYear_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigModelYear.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigSerieAnio)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' SerieAnio click: the 14 lists from SerieMes to Version are reloaded and the grid is
    ''' refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigSerieAnio_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigSerieAnio.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigSerieMes)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' SerieMes click: the 13 lists from Bodytype to Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigSerieMes_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigSerieMes.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigBodytype)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Bodytype click: the 12 lists from NPtas to Version are reloaded and the grid is refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigBodyType_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigBodytype.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigNPtas)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' NPtas click: the 11 lists from Traccion to Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigNPtas_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigNPtas.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigTraccion)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Traccion click: the 10 lists from Fuel to Version are reloaded and the grid is refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigTraccion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigTraccion.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigFuel)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Fuel click: the 9 lists from Emisiones to Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigFuel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigFuel.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigEmisiones)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Emisiones click: the 8 lists from CC to Version are reloaded and the grid is refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigEmisiones_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigEmisiones.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigCC)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' CC click: the 7 lists from NumCil to Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigCC_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigCC.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigNumCil)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' NumCil click: the 6 lists from Cv to Version are reloaded and the grid is refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigNumCil_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigNumCil.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigCv)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Cv click: the 5 lists Cambio, Peso, Precio, Promocion and Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigCV_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigCv.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigCambio)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Cambio click: the 4 lists Peso, Precio, Promocion and Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigCambio_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigCambio.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigPeso)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Peso click: only Precio, Promocion and Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigPeso_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigPeso.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigPrecio)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Precio click: only Promocion and Version are reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigPrecio_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigPrecio.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigPromocion)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Promocion click: Version is the single list left in the chain, so only it is emptied and
    ''' reloaded.
    ''' </summary>
    Private Sub Dev_LstAsigPromocion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigPromocion.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
        otras.Add(Dev_lstAsigVersion)
        VaciarListBox(otras)
        ComprobarFiltros(strWhere)
        CargarListBox(strWhere, otras)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Version is the end of the chain, so no list is emptied or reloaded and only the grid is
    ''' refreshed.
    ''' </summary>
    Private Sub Dev_LstAsigVersion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigVersion.MouseUp
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim strWhere As String = String.Empty
        ' The filter is still rebuilt so the grid reflects the new Version selection.
        ComprobarFiltros(strWhere)
        CargarGridAsignacion(strWhere, todasMarcadas)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs when the model-year caption is clicked. It stacks the model-year, series-year and
    ''' series-month captions and lists in the column at x = 725, each 162 wide. Products whose
    ''' first three characters are "2wm" get no change. Product must be at least three characters
    ''' long because of the Substring call.
    ''' </summary>
    Private Sub GCAsigSerie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GCAsigModelYear.Click
        ' Only this product prefix is excluded. Every other product gets the stacked layout.
        If UserInfo.Product.Substring(0, 3) <> "2wm" Then
            Dim strWhere As String = String.Empty
            ' Called before any list is laid out, and the three lists are then made visible
            ' explicitly below.
            SetListBoxVisibleFalse()
            ' Stacked layout: captions are 17 high at y = 3, 77 and 154, and lists are 51 high at
            ' y = 20, 96 and 172. For example, the first caption ends at 3 + 17 = 20, where the
            ' first list starts, and that list ends at 71, leaving a gap before the next caption
            ' at 77. The last list ends at 172 + 51 = 223.
            With GCAsigModelYear
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With
            ' The series captions are made visible here because only the lists are handled by the
            ' visibility helper call above.
            With GCAsigAñoSerie
                .Visible = True
                .Location = New Point(725, 77)
                .Size = New Size(162, 17)
            End With
            With GCAsigMesSerie
                .Visible = True
                .Location = New Point(725, 154)
                .Size = New Size(162, 17)
            End With

            ' Each of the three lists is filled only if nothing is selected in it. Reloading a
            ' list that has a selection would replace its items and lose what the user picked.
            With Dev_lstAsigModelYear
                .Location = New Point(725, 20)
                .Size = New Size(162, 51)
                .Visible = True

                ' strWhere is passed to ComprobarFiltros again for each list, and only the list in
                ' otras is refilled, not the rest of the chain.
                If .SelectedItems.Count = 0 Then
                    Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
                    otras.Add(Dev_lstAsigModelYear)
                    ComprobarFiltros(strWhere)
                    CargarListBox(strWhere, otras)
                End If
            End With
            ' Series-year list, placed under its caption at y = 96 and filled under the same
            ' no-selection rule.
            With Dev_lstAsigSerieAnio
                .Location = New Point(725, 96)
                .Size = New Size(162, 51)
                .Visible = True
                If .SelectedItems.Count = 0 Then
                    Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
                    otras.Add(Dev_lstAsigSerieAnio)
                    ComprobarFiltros(strWhere)
                    CargarListBox(strWhere, otras)
                End If
            End With
            ' Series-month list, last in the stack at y = 172, reaching 223.
            With Dev_lstAsigSerieMes
                .Location = New Point(725, 172)
                .Size = New Size(162, 51)
                .Visible = True
                If .SelectedItems.Count = 0 Then
                    Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
                    otras.Add(Dev_lstAsigSerieMes)
                    ComprobarFiltros(strWhere)
                    CargarListBox(strWhere, otras)
                End If
            End With

        End If
    End Sub

    ''' <summary>
    ''' Runs when the body-type caption is clicked. It gives the whole column to the body-type list,
    ''' with the caption at y = 3 and one tall list below it. The "2wm" product prefix is skipped in
    ''' the same way as in the model-year handler.
    ''' </summary>
    Private Sub GCAsigBodyType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GCAsigBodytype.Click
        If UserInfo.Product.Substring(0, 3) <> "2wm" Then
            Dim strWhere As String = String.Empty
            SetListBoxVisibleFalse()
            ' The caption moves to the top of the column, the same slot the model-year caption
            ' uses, so the two layouts take turns in one area.
            With GCAsigBodytype
                .Location = New Point(725, 3)
                .Size = New Size(162, 17)
            End With
            ' Height 202 from y = 20 ends at 222, about the same bottom edge as the three-list
            ' model-year stack (223), so switching layouts keeps the column the same overall size.
            With Dev_lstAsigBodytype
                .Location = New Point(725, 20)
                .Size = New Size(162, 202)
                .Visible = True
                ' Filled only when nothing is selected, so an existing body-type selection and its
                ' items survive switching back and forth between layouts.
                If .SelectedItems.Count = 0 Then
                    Dim otras As New List(Of DevExpress.XtraEditors.ListBoxControl)
                    otras.Add(Dev_lstAsigBodytype)
                    ComprobarFiltros(strWhere)
                    CargarListBox(strWhere, otras)
                End If

            End With
        End If
    End Sub

#End Region

End Class
End Namespace
