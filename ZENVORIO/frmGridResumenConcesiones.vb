' Shows a per-zone, per-concession sales summary for a caller-supplied date range in a read-only
' grid, and lets the user preview and print it. The caller fills desde and hasta before the form
' loads. Load rewrites them as yyyyMMdd text, sets the FormsOpen flag and calls CargarGrid.
' CargarGrid reads the zone and concession pairs that have sales in the range, runs one four-query
' batch per pair, and merges the results into a local DataTable bound to grdDatos. RowStyle then
' highlights each concession's summary row, and BtnExportar prints the grid through a composite
' link.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DalroVan
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports ZENVORIO.Declaraciones

Public Class frmGridResumenConcesiones
    ''' <summary>
    ''' Range bounds set by the caller before Load. They are expected as a two-digit day first, then
    ''' a two-digit month ending five characters before the end, then a four-digit year, for example
    ''' 05/03/2024. Load overwrites both in place with yyyyMMdd text.
    ''' </summary>
    Public desde As String
    Public hasta As String

    ''' <summary>
    ''' Resets the FormsOpen flag that Load sets. This runs on any close, including the one from
    ''' BarBtnCerrar.
    ''' </summary>
    Private Sub frmGridResumenConcesiones_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormsOpen.GridResumenConcesiones = False
    End Sub

    Private Sub frmGridResumenConcesiones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormsOpen.GridResumenConcesiones = True

        Cursor.Current = Cursors.WaitCursor

        ' Reorders day-first text into yyyyMMdd. For "05/03/2024" (length 10) this takes "2024",
        ' then Substring(3,2) = "03", then "05", giving "20240305". Text shorter than 7 characters
        ' throws here, outside any Try. A second run would scramble text that is already
        ' converted.
        desde = desde.Substring(desde.Length - 4, 4) & desde.Substring(desde.Length - 7, 2) & desde.Substring(0, 2)
        hasta = hasta.Substring(hasta.Length - 4, 4) & hasta.Substring(hasta.Length - 7, 2) & hasta.Substring(0, 2)
        CargarGrid()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Doubles each single quote, so "a'b" becomes "a''b", letting values sit inside quoted SQL
    ''' literals and DataTable.Select filters. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function EscaparSql(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the grid's table, in which every column is text. Each concession gets one summary
    ''' row, where Concesion equals Concesion_T and holds the V_Dentro, V_Fuera and V_Otros totals.
    ''' It also gets one row per other concession it traded with, holding V_Fuera, V_Otros or both.
    ''' </summary>
    Private Sub CargarGrid()

        Try

            Dim dt As New DataTable
            dt.Columns.Add("Zona", GetType(String))
            dt.Columns.Add("Concesion_T", GetType(String))
            dt.Columns.Add("Concesion", GetType(String))
            dt.Columns.Add("V_Dentro", GetType(String))
            dt.Columns.Add("V_Fuera", GetType(String))
            dt.Columns.Add("V_Otros", GetType(String))

            Cursor.Current = Cursors.WaitCursor

            Dim strSql As String = ""
            Dim dsZona As New DataSet

            ' Lists the distinct territory zone and concession pairs with sales in the range and
            ' MMES > 0. Zones are ordered by their id converted to int, so zone 10 sorts after
            ' zone 9. A non-numeric id makes the query fail, and the Catch reports it.
            strSql = "Select ID_ZONA_TERRIT,ZONA_TERRIT,ID_CONCES_TERRIT,CONCES_TERRIT "
            strSql &= "from [" & UserInfo.nombreBbDd & "].dbo.Asignacion_Ventas "
            ' The yyyyMMdd bounds compare as text, and BETWEEN includes both end days.
            strSql &= "where FECHA_VENTA BETWEEN '" & EscaparSql(desde) & "' AND '" & EscaparSql(hasta) & "' "
            strSql &= "and MMES > 0 "
            strSql &= "group by ID_ZONA_TERRIT,ZONA_TERRIT,ID_CONCES_TERRIT,CONCES_TERRIT "
            strSql &= "order by convert(int,ID_ZONA_TERRIT),ZONA_TERRIT,CONCES_TERRIT "
            dsZona = PELRAVEL_Base.WebDs.MyReader(strSql, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)


            ' The maximum is one step per pair plus the final step at the end. With 12 pairs the
            ' bar runs to 13.
            MostrarProgressBar("Calculando resumen", "Calculando datos...", dsZona.Tables("Table").Rows.Count + 1, frmInvasiones, 0, False)
            Cursor.Current = Cursors.WaitCursor


            For Each dr As DataRow In dsZona.Tables("Table").Rows

                Dim descConcesion As String = dr("CONCES_TERRIT").ToString
                Dim concesion As String = dr("ID_CONCES_TERRIT").ToString
                Dim zona As String = dr("ID_ZONA_TERRIT").ToString
                Dim descZona As String = dr("ZONA_TERRIT").ToString


                ' One progress step per zone and concession pair.
                Export.PerformStep("Calculando " & descConcesion)

                Cursor.Current = Cursors.WaitCursor

                'PRIMER AGRUPAMOS EL NUMERO DE VENTAS DENTRO Y FUERA DE LA CIUDAD
                strSql = "Select '" & EscaparSql(descConcesion) & "' as Concesion, a.Ventas_Dentro, b.Ventas_Fuera "
                ' First result set: a cross join of two single-row counts, so it yields one row.
                ' It counts sales made by this concession in this zone, split into those on its
                ' own territory (Ventas_Dentro) and those on another concession's territory
                ' (Ventas_Fuera). The echoed name becomes Concesion, which makes the summary row's
                ' Concesion equal Concesion_T.
                strSql &= "from (select COUNT(*) as Ventas_Dentro "
                strSql &= "from [" & UserInfo.nombreBbDd & "].dbo.Asignacion_Ventas "
                strSql &= "where ID_CONCES_VENTA_COMP = '" & EscaparSql(concesion) & "' "
                strSql &= "and ID_ZONA_VENTA = '" & EscaparSql(zona) & "' "
                strSql &= "and FECHA_VENTA between '" & EscaparSql(desde) & "' and '" & EscaparSql(hasta) & "' "
                strSql &= "and ID_CONCES_TERRIT = ID_CONCES_VENTA_COMP "
                strSql &= "and mmes > 0) a, (select COUNT(*) as Ventas_Fuera "
                strSql &= "from [" & UserInfo.nombreBbDd & "].dbo.Asignacion_Ventas "
                strSql &= "where ID_CONCES_VENTA_COMP = '" & EscaparSql(concesion) & "' "
                strSql &= "and ID_ZONA_VENTA = '" & EscaparSql(zona) & "' "
                strSql &= "and FECHA_VENTA between '" & EscaparSql(desde) & "' and '" & EscaparSql(hasta) & "' "
                strSql &= "and ID_CONCES_TERRIT <> ID_CONCES_VENTA_COMP "
                strSql &= "and mmes > 0) b "

                'SEGUNDO AGRUPAMOS EL NUMERO DE VENTAS DE OTRAS CONCESIONES EN EL MISMO TERRITORIO
                strSql &= "select CONCES_TERRIT as Concesion, count(*) as cuenta "
                ' Second result set, appended to the same batch: sales by this concession in this
                ' zone that fall on other concessions' territory. They are counted per territory
                ' concession name and later become V_Fuera rows.
                strSql &= "from [" & UserInfo.nombreBbDd & "].dbo.Asignacion_Ventas "
                strSql &= "where ID_CONCES_VENTA_COMP = '" & EscaparSql(concesion) & "' "
                strSql &= "and ID_ZONA_VENTA = '" & EscaparSql(zona) & "' "
                strSql &= "and FECHA_VENTA between '" & EscaparSql(desde) & "' and '" & EscaparSql(hasta) & "' "
                strSql &= "and ID_CONCES_TERRIT <> ID_CONCES_VENTA_COMP "
                strSql &= "and mmes > 0 "
                strSql &= "group by CONCES_TERRIT order by 1 "

                'TERCERO AGRUPAMOS EL NUMERO DE VENTAS DE TERRITORIO EN OTRAS CONCESIONES
                strSql &= "select CONCES_VENTA as Concesion,COUNT(*) as cuenta "
                ' Third result set: sales on this concession's territory in this zone that were
                ' made by other concessions. They are counted per selling concession name and
                ' later fill V_Otros.
                strSql &= "from [" & UserInfo.nombreBbDd & "].dbo.Asignacion_Ventas "
                strSql &= "where ID_CONCES_TERRIT = '" & EscaparSql(concesion) & "' "
                strSql &= "and ID_ZONA_TERRIT = '" & EscaparSql(zona) & "' "
                strSql &= "and FECHA_VENTA between '" & EscaparSql(desde) & "' and '" & EscaparSql(hasta) & "' "
                strSql &= "and ID_CONCES_TERRIT <> ID_CONCES_VENTA_COMP "
                strSql &= "and mmes > 0 "
                strSql &= "group by CONCES_VENTA order by 1 "

                'LUEGO RESTAMOS LAS VENTAS FUERA QUE PERTENECEN A LAS QUE NO SON DEL TERRITORIO LO QUE DA EL NUMERO DE VENTAS DE OTRAS CONCESIONES EN EL MISMO TERRITORIO
                strSql &= "select COUNT(*) "
                ' Fourth result set: the single total of the third set's sales, which goes to the
                ' summary row's V_Otros. Counts of 3 and 2 in the third set give 5 here.
                strSql &= "from [" & UserInfo.nombreBbDd & "].dbo.Asignacion_Ventas "
                strSql &= "where ID_CONCES_TERRIT = '" & EscaparSql(concesion) & "' "
                strSql &= "and ID_ZONA_TERRIT = '" & EscaparSql(zona) & "' "
                strSql &= "and FECHA_VENTA between '" & EscaparSql(desde) & "' and '" & EscaparSql(hasta) & "' "
                strSql &= "and ID_CONCES_TERRIT <> ID_CONCES_VENTA_COMP "
                strSql &= "and mmes > 0 "


                Dim ds As New DataSet
                ' The code reads the batch's four result sets by the names Table, Table1, Table2
                ' and Table3, in statement order.
                ds = PELRAVEL_Base.WebDs.MyReader(strSql, True, "YOUR_KEY_HERE", "Table", Declaraciones.UserInfo.DataBase)

                Dim row As DataRow = dt.NewRow()
                ' Summary row for this concession, whose Concesion matches Concesion_T, which is
                ' what RowStyle highlights.
                If ds.Tables("Table").Rows.Count > 0 Then
                    row("Zona") = descZona
                    row("Concesion_T") = descConcesion
                    row("Concesion") = ds.Tables("Table").Rows(0)("Concesion").ToString
                    row("V_Dentro") = ds.Tables("Table").Rows(0)("Ventas_Dentro").ToString
                    row("V_Fuera") = ds.Tables("Table").Rows(0)("Ventas_Fuera").ToString
                    ' With no Table3 row, V_Otros stays empty on the summary row.
                    If ds.Tables("Table3").Rows.Count > 0 Then
                        row("V_Otros") = ds.Tables("Table3").Rows(0)(0).ToString
                    End If
                    dt.Rows.Add(row)
                End If

                ' Each territory concession gets a new row carrying only V_Fuera. No merging
                ' happens at this stage.
                For Each dx As DataRow In ds.Tables("Table1").Rows
                    row = dt.NewRow()
                    row("Zona") = descZona
                    row("Concesion_T") = descConcesion
                    row("Concesion") = dx("Concesion").ToString
                    row("V_Fuera") = dx("cuenta").ToString
                    dt.Rows.Add(row)
                Next

                For Each dk As DataRow In ds.Tables("Table2").Rows
                    ' Looks for an existing row for the same selling concession under this
                    ' territory concession, with quotes doubled for the filter syntax. Only the
                    ' first match is used.
                    Dim search As String = String.Format("Concesion = '{0}' and Concesion_T = '{1}'", EscaparSql(dk("Concesion").ToString), EscaparSql(descConcesion))
                    Dim f As DataRow() = dt.Select(search)
                    ' Merges the two directions into one row. If Table1 made a row for concession
                    ' X with V_Fuera 4 and Table2 reports X with 2, that row ends with V_Fuera 4
                    ' and V_Otros 2. Otherwise a new row gets only V_Otros.
                    If f.Length > 0 Then
                        f(0)("V_Otros") = dk("cuenta").ToString
                    Else
                        row = dt.NewRow()
                        row("Zona") = descZona
                        row("Concesion_T") = descConcesion
                        row("Concesion") = dk("Concesion").ToString
                        row("V_Otros") = dk("cuenta").ToString
                        dt.Rows.Add(row)
                    End If
                Next

            Next

            ' Final step, which brings the bar to its maximum.
            Export.PerformStep("Generado resumen...")

            Cursor.Current = Cursors.WaitCursor

            ' Creates the grid columns from the table first, so the columns named below exist
            ' before they are configured.
            grvDatos.PopulateColumns(dt)
            grdDatos.DataSource = dt

            grvDatos.Appearance.HeaderPanel.TextOptions.WordWrap = WordWrap.Wrap
            ' The tall header panel, with word wrap on, lets captions break onto several lines.
            grvDatos.ColumnPanelRowHeight = 60

            ' Every column is read-only, with a bold, centred, wrapping header and centred cells.
            ' Only Zona and the three count columns get fixed widths.
            grvDatos.Columns("Zona").OptionsColumn.AllowEdit = False
            grvDatos.Columns("Zona").Width = 30
            grvDatos.Columns("Zona").Caption = "Zona"
            grvDatos.Columns("Zona").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvDatos.Columns("Zona").AppearanceHeader.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            grvDatos.Columns("Zona").AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            grvDatos.Columns("Zona").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            grvDatos.Columns("Concesion_T").OptionsColumn.AllowEdit = False
            grvDatos.Columns("Concesion_T").Caption = "Concesión"
            grvDatos.Columns("Concesion_T").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvDatos.Columns("Concesion_T").AppearanceHeader.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            grvDatos.Columns("Concesion_T").AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            grvDatos.Columns("Concesion_T").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            grvDatos.Columns("Concesion").OptionsColumn.AllowEdit = False
            grvDatos.Columns("Concesion").Caption = "Concesión de venta"
            grvDatos.Columns("Concesion").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvDatos.Columns("Concesion").AppearanceHeader.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            grvDatos.Columns("Concesion").AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            grvDatos.Columns("Concesion").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center


            grvDatos.Columns("V_Dentro").OptionsColumn.AllowEdit = False
            grvDatos.Columns("V_Dentro").Width = 40
            grvDatos.Columns("V_Dentro").Caption = "Ventas dentro"
            grvDatos.Columns("V_Dentro").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvDatos.Columns("V_Dentro").AppearanceHeader.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            grvDatos.Columns("V_Dentro").AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            grvDatos.Columns("V_Dentro").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            grvDatos.Columns("V_Fuera").OptionsColumn.AllowEdit = False
            grvDatos.Columns("V_Fuera").Width = 40
            grvDatos.Columns("V_Fuera").Caption = "Ventas fuera"
            grvDatos.Columns("V_Fuera").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvDatos.Columns("V_Fuera").AppearanceHeader.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            grvDatos.Columns("V_Fuera").AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            grvDatos.Columns("V_Fuera").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            grvDatos.Columns("V_Otros").OptionsColumn.AllowEdit = False
            grvDatos.Columns("V_Otros").Width = 40
            grvDatos.Columns("V_Otros").Caption = "Ventas de otros"
            grvDatos.Columns("V_Otros").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            grvDatos.Columns("V_Otros").AppearanceHeader.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
            grvDatos.Columns("V_Otros").AppearanceHeader.TextOptions.WordWrap = WordWrap.Wrap
            grvDatos.Columns("V_Otros").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            ' On success the progress dialog is closed and the cursor restored, mirroring the
            ' Catch branch.
            frmProgressDialog.Close()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' On any error the grid keeps whatever it showed before, and only a message box
            ' reports the failure.
            frmProgressDialog.Close()
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error al calcular el resumen: " & ex.Message, "Resumen concesiones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Footer handler attached only while the export preview is open.
    ''' </summary>
    Private Sub composLink_CreateMarginalFooterArea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)
        ' PageInfo.None makes the brick print the given fixed text instead of page data.
        ' BrickAlignment.Far then puts it at the right edge in bold Arial.
        Dim gr As PageInfoBrick = e.Graph.DrawPageInfo(PageInfo.None, "SIMMIX" & Chr(174), Color.Black, New RectangleF(0, 0, 75, 50), BorderSide.None)
        gr.Font = New Font("Arial", 8, FontStyle.Bold)
        gr.Alignment = BrickAlignment.Far
    End Sub

    ''' <summary>
    ''' Builds a fresh printing system per click, previews the grid in landscape with a page setup
    ''' dialog, and frees everything once the preview closes.
    ''' </summary>
    Private Sub BtnExportar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportar.ItemClick

        Dim composLink As New CompositeLink((New PrintingSystem))
        AddHandler composLink.CreateMarginalFooterArea, AddressOf composLink_CreateMarginalFooterArea

        Dim componentLink As New PrintableComponentLink
        ' An empty Link is placed first, with no content handlers attached in this code, and the
        ' grid component link follows it.
        Dim mainLink As New Link()

        componentLink.Component = grdDatos
        composLink.Links.Add(mainLink)
        composLink.Links.Add(componentLink)


        'Obtenemos la configuración de impresión con la página seleccionada
        composLink.EnablePageDialog = True
        composLink.Landscape = True

        composLink.Margins.Left = 50.0
        composLink.Margins.Right = 50.0
        composLink.Margins.Top = 50.0
        composLink.Margins.Bottom = 50.0

        ' The preview is modal, so the cleanup below runs only after the user closes it.
        composLink.ShowRibbonPreviewDialog(LookAndFeel)

        RemoveHandler composLink.CreateMarginalFooterArea, AddressOf composLink_CreateMarginalFooterArea
        ' Keeps the printing system reference before disposing the link, so that it can be
        ' disposed afterwards as well.
        Dim ps As PrintingSystemBase = composLink.PrintingSystem
        composLink.Dispose()
        If ps IsNot Nothing Then ps.Dispose()

    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which clears the FormsOpen flag, and Dispose then releases the
    ''' form.
    ''' </summary>
    Private Sub BarBtnCerrar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnCerrar.ItemClick
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the summary rows, whose Concesion_T and Concesion display texts are equal, in bold
    ''' over a light grey to seashell background.
    ''' </summary>
    Private Sub grvDatos_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles grvDatos.RowStyle

        Dim vista As GridView = DirectCast(sender, GridView)

        ' Negative handles belong to group and other non-data rows, which keep their default
        ' style.
        If e.RowHandle >= 0 Then
            For i As Integer = 0 To grvDatos.RowCount - 1

                ' Compares the texts shown in the grid cells rather than the underlying values.
                Dim concesion_T As String = vista.GetRowCellDisplayText(e.RowHandle, vista.Columns("Concesion_T"))
                Dim concesion As String = vista.GetRowCellDisplayText(e.RowHandle, vista.Columns("Concesion"))
                If concesion_T = concesion Then
                    e.Appearance.BackColor = Color.LightGray
                    e.Appearance.BackColor2 = Color.SeaShell
                    e.Appearance.Font = New Font(grvDatos.Appearance.Row.Font, FontStyle.Bold)
                End If
            Next
        End If
    End Sub

End Class
