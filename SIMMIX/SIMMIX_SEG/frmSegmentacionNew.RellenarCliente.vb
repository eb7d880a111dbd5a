Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports PELRAVEL_Base

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

#Region "RELLENAR PESTAÑA ASIGNACION"
    ''' <summary>
    ''' Fills the assignment tab's market list with the markets granted to the current user, product
    ''' and database, in posmercado order. Single quotes in each value are doubled so they stay
    ''' inside their SQL literals. cargando stays True while items are added, so handlers that check
    ''' it skip their work.
    ''' </summary>
    Private Sub RellenarMercadosAsignacion()
        Dim DtMercados As New DataSet
        Dim SQL As String
        Try
            cargando = True
            Dev_lstAsigMercado.Items.Clear()
            SQL = "select mercado from administracionOnline.dbo.usrMercadosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado"
            DtMercados = New DataSet
            ' WebDs.MyReader returns a DataSet whose result table is named "Table". Every query in
            ' this file reads its rows through that name.
            DtMercados = WebDs.MyReader(SQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If DtMercados.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To DtMercados.Tables("Table").Rows.Count - 1
                    Dev_lstAsigMercado.Items.Add(DtMercados.Tables("Table").Rows(i).Item(0).ToString)
                Next i

                ' This runs only when at least one market came back, so index 0 always exists
                ' here. It leaves the first market unselected.
                Dev_lstAsigMercado.SetSelected(0, False)
            End If
            cargando = False
        Catch ex As Exception
            MessageBox.Show("Error cargando mercados" & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region "RELLENAR PESTAÑA CLIENTE"
    ''' <summary>
    ''' Binding an empty DataSet and clearing the columns makes the next binding rebuild the columns
    ''' from its own data. The caption becomes a single space instead of a stale count.
    ''' </summary>
    Private Sub LimpiarGrids()
        grdCliente.DataSource = New DataSet
        gvCliente.Columns.Clear()
        gvCliente.ViewCaption = " "

        grdAsignacion.DataSource = New DataSet
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "

    End Sub

    ''' <summary>
    ''' Both group boxes are always hidden. For products whose first three characters are "2wm", six
    ''' filter groups and their lists are hidden too, and the rest are relabelled and stacked.
    ''' Substring(0, 3) requires Product to have at least three characters.
    ''' </summary>
    Private Sub OcultarControlesPorProducto()

        Dev_Gb1.Visible = False
        Dev_Gb2.Visible = False

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            GCAsigModelYear.Visible = False
            Dev_lstAsigModelYear.Visible = False

            GCAsigBodytype.Visible = False
            Dev_lstAsigBodytype.Visible = False

            GCAsigTraccion.Visible = False
            Dev_lstAsigTraccion.Visible = False

            GCAsigCambio.Visible = False
            Dev_lstAsigCambio.Visible = False

            GCAsigVersion.Visible = False
            Dev_lstAsigVersion.Visible = False

            GCAsigPromocion.Visible = False
            Dev_lstAsigPromocion.Visible = False

            ' These captions match the 2wm query in CargarGrid, which returns NPTAS aliased as
            ' CICLOS.
            GCAsigNPtas.Text = "Ciclos"
            GCAsigFuel.Text = "Co2"
            GCAsigNumCil.Text = "Nº Cil."
            ' The seven remaining groups form one column at x = 624, each 17 high and placed 17
            ' apart (y = 3, 20, 37 … 105), so they touch without overlapping.
            With GCAsigNPtas
                .Location = New Point(624, 3)
                .Size = New Size(95, 17)
            End With
            With GCAsigFuel
                .Location = New Point(624, 20)
                .Size = New Size(95, 17)
            End With
            With GCAsigCC
                .Location = New Point(624, 37)
                .Size = New Size(95, 17)
            End With
            With GCAsigNumCil
                .Location = New Point(624, 54)
                .Size = New Size(95, 17)
            End With
            With GCAsigCV
                .Location = New Point(624, 71)
                .Size = New Size(95, 17)
            End With
            With GCAsigPeso
                .Location = New Point(624, 88)
                .Size = New Size(95, 17)
            End With
            With GCAsigPrecio
                .Location = New Point(624, 105)
                .Size = New Size(95, 17)
            End With
        End If
    End Sub

    Private Sub frmSegmentacion2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub frmSegmentacion2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
    End Sub

    ''' <summary>
    ''' Enables or disables the segment menus, view options, printing, assignment and image actions
    ''' together, so they are never out of step.
    ''' </summary>
    Private Sub HabilitarControles(ByVal MyBoolean As Boolean)
        navMantener.Enabled = MyBoolean
        BarMenuSegmentos.Enabled = MyBoolean
        BarMenuSubsegmentos.Enabled = MyBoolean
        chkMostrarTodas.Enabled = MyBoolean
        chkUnirFilas.Enabled = MyBoolean
        navImprimir.Enabled = MyBoolean
        navAsignar.Enabled = MyBoolean
        BarImgSegmentacion.Enabled = MyBoolean
    End Sub

    ''' <summary>
    ''' Resets one tab by its page name: it empties its filter lists, drops the grid data and hides
    ''' the grid. A name that matches neither case does nothing. For the client tab, the market list
    ''' keeps its items but has each one deselected. The caption shows 0 until CargarGrid fills the
    ''' grid and makes it visible again.
    ''' </summary>
    Private Sub InicializarPestaña(ByVal pest As String)

        Select Case pest
            Case "Dev_TabCliente"
                Dim oListBox As New List(Of DevExpress.XtraEditors.ListBoxControl)
                oListBox.Add(Dev_lstSegmento)
                oListBox.Add(Dev_lstSubSegmento)
                VaciarListBox(oListBox)

                For x As Integer = 0 To Dev_lstMercado.Items.Count - 1
                    Dev_lstMercado.SetSelected(x, False)
                Next x

                gvCliente.Columns.Clear()
                gvCliente.ViewCaption = "0 versiones seleccionadas"
                Dim ds As DataSet = New DataSet
                grdCliente.DataSource = ds
                grdCliente.Visible = False


            ' The assignment tab hides its lists and empties all twenty filter lists. It then
            ' refills only the market list, so every other filter starts empty.
            Case "Dev_TabSegmentacion"
                SetListBoxVisibleFalse()

                Dim oListBox As New List(Of DevExpress.XtraEditors.ListBoxControl)
                oListBox.Add(Dev_lstAsigSegmento)
                oListBox.Add(Dev_lstAsigSubsegmento)
                oListBox.Add(Dev_lstAsigMarca)
                oListBox.Add(Dev_lstAsigModelo)
                oListBox.Add(Dev_lstAsigModelYear)
                oListBox.Add(Dev_lstAsigSerieAnio)
                oListBox.Add(Dev_lstAsigSerieMes)
                oListBox.Add(Dev_lstAsigBodytype)
                oListBox.Add(Dev_lstAsigNPtas)
                oListBox.Add(Dev_lstAsigTraccion)
                oListBox.Add(Dev_lstAsigFuel)
                oListBox.Add(Dev_lstAsigEmisiones)
                oListBox.Add(Dev_lstAsigCC)
                oListBox.Add(Dev_lstAsigNumCil)
                oListBox.Add(Dev_lstAsigCv)
                oListBox.Add(Dev_lstAsigCambio)
                oListBox.Add(Dev_lstAsigPeso)
                oListBox.Add(Dev_lstAsigPrecio)
                oListBox.Add(Dev_lstAsigPromocion)
                oListBox.Add(Dev_lstAsigVersion)
                VaciarListBox(oListBox)

                gvAsignacion.Columns.Clear()
                RellenarLstAsigMercado()

                Dim ds As DataSet = New DataSet
                grdAsignacion.DataSource = ds
                grdAsignacion.Visible = False

        End Select

    End Sub

    ''' <summary>
    ''' Runs on every tab switch, so moving between tabs discards the filters and grid of the tab
    ''' being shown.
    ''' </summary>
    Private Sub Dev_DockTab_SelectedPageChanged(
        sender As Object,
        e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Dev_DockTab.SelectedPageChanged

        InicializarPestaña(Me.Dev_DockTab.SelectedTabPage.Name)

    End Sub
    Private Sub rgSeg_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles rgSeg.SelectedIndexChanged
        ' Producto seleccionado en el rgSeg resetear Combos.
        InicializarPestaña("Dev_TabSegmentacion")
    End Sub

#End Region


    ''' <summary>
    ''' Stores the merge choice in mostrarMezclados, then reloads only the visible tab. CargarGrid
    ''' applies the choice through AllowCellMerge. chkMostrarTodas also calls this, so both
    ''' checkboxes share one reload path that passes todasMarcadas.
    ''' </summary>
    Private Sub chkUnirFilas_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnirFilas.CheckedChanged

        Cursor.Current = Cursors.WaitCursor

        mostrarMezclados = chkUnirFilas.Checked

        Select Case Me.Dev_DockTab.SelectedTabPage.Name
            Case "Dev_TabCliente"
                CargarGrid(todasMarcadas)
            Case "Dev_TabSegmentacion"
                ' sFiltroFinal starts empty and goes through ComprobarFiltros before the
                ' assignment grid query uses it.
                Dim sFiltroFinal As String = ""
                ComprobarFiltros(sFiltroFinal)
                CargarGridAsignacion(sFiltroFinal, todasMarcadas)
        End Select

        Cursor.Current = Cursors.Default


    End Sub
    ''' <summary>
    ''' DoEvents processes pending messages before the selection is read. The cargando flag blocks
    ''' re-entry and the other list handlers while the segment list is rebuilt.
    ''' VarProducto.Var_Mercado is read after ComprobarCombos runs.
    ''' </summary>
    Private Sub Dev_lstMercado_MouseUp(sender As Object, e As EventArgs) Handles Dev_lstMercado.MouseUp
        Application.DoEvents()
        If Not cargando Then
            cargando = True
            Dim CadenaSegmento As String = ""
            Cursor.Current = Cursors.WaitCursor
            Dev_lstSegmento.Items.Clear()
            Dev_lstSubSegmento.Items.Clear()
            ComprobarCombos()
            Dim DtSegmentos As New DataSet
            If VarProducto.Var_Mercado <> "" Then
                Dim SQL2 As String
                ' Returns only segments of the user's working copy that have at least one seg_id
                ' row in the chosen markets. Var_Mercado goes into IN (...) as written, so it must
                ' already be a valid SQL value list.
                SQL2 = "SELECT SEG,
                            N,
                        NOMBRE
                    FROM   SEG AS s
                    WHERE  EXISTS (SELECT *
                    FROM   seg_id si
                    WHERE  s.ID_SEG = si.ID_SEG
                      AND s.IDUNICO = si.IDUNICO
                      AND s.SEG = si.SEG
                      AND si.MERCADO in ( " & VarProducto.Var_Mercado & ") AND s.IDUNICO = '" & Replace(UserInfo.IdUnico, "'", "''") & "'  AND s.ID_SEG = " & UserInfo.idSeg & ")  ORDER  BY N "
                DtSegmentos = New DataSet
                DtSegmentos = WebDs.MyReader(SQL2, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            ' This check sits inside the market check; the two End If lines close it first and
            ' then the market check. The grid reload below runs even with no market.
            If DtSegmentos.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To DtSegmentos.Tables("Table").Rows.Count - 1
                    ' N below 10 gets a leading zero, so N = 7 gives "07 | " plus the SEG value,
                    ' and N = 12 gives "12 | ". The text then sorts like the number up to 99. CDbl
                    ' throws if N is not numeric.
                    If CDbl(DtSegmentos.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                        CadenaSegmento = "0" & DtSegmentos.Tables("Table").Rows(i).Item(1).ToString
                    Else
                        CadenaSegmento = DtSegmentos.Tables("Table").Rows(i).Item(1).ToString
                    End If
                    Dev_lstSegmento.Items.Add(CadenaSegmento & " | " & DtSegmentos.Tables("Table").Rows(i).Item(0).ToString)
                Next i
            End If
            End If
            ' The grid is reloaded with the new market filter. The show-all-subsegments button is
            ' hidden because the rebuilt segment list has nothing selected yet.
            CargarGrid(todasMarcadas)
            Dev_lstSegmento.SetSelected(0, False)
            btnMostrarAllSubseg.Visible = False
            cargando = False
            Cursor.Current = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' sender is used late-bound. Work happens only when a non-empty item is selected and no other
    ''' list is being filled. The subsegment list is rebuilt from the chosen markets and segments.
    ''' </summary>
    Private Sub Dev_lstSegmento_MouseUp(sender As Object, e As EventArgs) Handles Dev_lstSegmento.MouseUp
        Application.DoEvents()
        sender.refresh
        If Not sender.SelectedItem Is Nothing Then
            If Not (sender.SelectedItem.ToString = "") Then
                If Not cargando Then
                    cargando = True
                    Dim CadenaSegmento As String = ""
                    Cursor.Current = Cursors.WaitCursor
                    Dev_lstSubSegmento.Items.Clear()
                    ComprobarCombos()
                    Dim DtSubSegmentos As New DataSet

                    Dim SQL3As As String
                    ' Lists the distinct subsegments of the chosen segments that have seg_id rows
                    ' in the chosen markets, for the user's working copy, ordered by N.
                    SQL3As = "SELECT DISTINCT SUBSEG.SUBSEG,N,NOMBRE FROM SEG_ID, SUBSEG   " &
                    " WHERE SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' AND SEG_ID.SEG=SUBSEG.SEG " &
                    "AND SEG_ID.SUBSEG=SUBSEG.SUBSEG AND SEG_ID.ID_SEG=SUBSEG.ID_SEG AND MERCADO IN (" & VarProducto.Var_Mercado & ") AND SUBSEG.SEG IN (" & VarProducto.Var_Seg & ") ORDER BY N"
                    DtSubSegmentos = New DataSet

                    DtSubSegmentos = WebDs.MyReader(SQL3As, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

                    If DtSubSegmentos.Tables("Table").Rows.Count > 0 Then
                        For i As Integer = 0 To DtSubSegmentos.Tables("Table").Rows.Count - 1
                            If CDbl(DtSubSegmentos.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                                CadenaSegmento = "0" & DtSubSegmentos.Tables("Table").Rows(i).Item(1).ToString
                            Else
                                CadenaSegmento = DtSubSegmentos.Tables("Table").Rows(i).Item(1).ToString
                            End If
                            Dev_lstSubSegmento.Items.Add(CadenaSegmento & " | " & DtSubSegmentos.Tables("Table").Rows(i).Item(0).ToString)
                        Next i
                    Else
                        ' When no subsegment matches the markets, every subsegment of the chosen
                        ' segments in the working copy is listed, whatever its market.
                        DtSubSegmentos = WebDs.MyReader("SELECT DISTINCT SUBSEG.SUBSEG,N,NOMBRE FROM SUBSEG WHERE ID_SEG=" & UserInfo.idSeg & " AND IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' AND SEG IN (" & VarProducto.Var_Seg & ") ORDER BY N", True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

                        If DtSubSegmentos.Tables("Table").Rows.Count > 0 Then
                            For i As Integer = 0 To DtSubSegmentos.Tables("Table").Rows.Count - 1
                                If CDbl(DtSubSegmentos.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                                    CadenaSegmento = "0" & DtSubSegmentos.Tables("Table").Rows(i).Item(1).ToString
                                Else
                                    CadenaSegmento = DtSubSegmentos.Tables("Table").Rows(i).Item(1).ToString
                                End If
                                Dev_lstSubSegmento.Items.Add(CadenaSegmento & " | " & DtSubSegmentos.Tables("Table").Rows(i).Item(0).ToString)
                            Next i
                        End If
                    End If


                    CargarGrid(todasMarcadas)
                    Dev_lstSubSegmento.SetSelected(0, False)
                    ' The button appears only while at least one segment is selected.
                    btnMostrarAllSubseg.Visible = Dev_lstSegmento.SelectedItems.Count > 0
                    cargando = False
                    Cursor.Current = Cursors.Default
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists every distinct segment stored under the user's IDUNICO, with no ID_SEG filter, so
    ''' segments of all the user's segmentations appear. It then clears every segment and market
    ''' selection and reloads the grid with the emptied filters.
    ''' </summary>
    Private Sub btnMostrarTodosSeg_Click(sender As Object, e As EventArgs) Handles btnMostrarTodosSeg.Click
        Dim dsSubsegmentos As New DataSet()

        Try
            cargando = True

            Cursor.Current = Cursors.WaitCursor

            Dev_lstSegmento.Items.Clear()
            Dev_lstSubSegmento.Items.Clear()

            Dim strSearchQuery As String
            strSearchQuery = "Select distinct SEG,N,NOMBRE " &
                "from seg " &
                "where IDUNICO = '" & Replace(UserInfo.IdUnico, "'", "''") & "' " &
                "Order by N "

            ' dsSubsegmentos holds segment rows (SEG, N, NOMBRE), which fill the segment list with
            ' the same zero-padded "N | SEG" text.
            dsSubsegmentos = WebDs.MyReader(strSearchQuery, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            If dsSubsegmentos.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To dsSubsegmentos.Tables("Table").Rows.Count - 1
                    Dim Cadena As String
                    If CDbl(dsSubsegmentos.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                        Cadena = "0" & dsSubsegmentos.Tables("Table").Rows(i).Item(1).ToString
                    Else
                        Cadena = dsSubsegmentos.Tables("Table").Rows(i).Item(1).ToString
                    End If
                    Dev_lstSegmento.Items.Add(Cadena & " | " & dsSubsegmentos.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If

            ' Both loops deselect each item, so ComprobarCombos sees no market or segment
            ' selected.
            For iselect As Integer = 0 To Dev_lstSegmento.Items.Count - 1
                Dev_lstSegmento.SetSelected(iselect, False)
            Next iselect

            For iselect As Integer = 0 To Dev_lstMercado.Items.Count - 1
                Dev_lstMercado.SetSelected(iselect, False)
            Next iselect

            ComprobarCombos()
            grdCliente.Visible = True
            CargarGrid(todasMarcadas)

            Cursor.Current = Cursors.Default

            cargando = False
        Catch ex As Exception
            ' On failure, the flag and cursor are reset here, because the normal resets above were
            ' skipped.
            cargando = False
            Cursor.Current = Cursors.Default
            MessageBox.Show("Error rellenando segmentos: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' No list is repopulated here, so cargando is only checked, not set. The filters are
    ''' recomputed and the grid reloaded.
    ''' </summary>
    Private Sub Dev_lstSubsegmento_MouseUp(sender As Object, e As EventArgs) Handles Dev_lstSubSegmento.MouseUp
        Application.DoEvents()

        sender.refresh

        If Not sender.SelectedItem Is Nothing Then
            If Not (sender.selecteditem.ToString = "") Then
                If Not cargando Then
                    Cursor.Current = Cursors.WaitCursor
                    ComprobarCombos()
                    CargarGrid(todasMarcadas)
                    Cursor.Current = Cursors.Default
                End If
            End If
        End If
    End Sub


#Region " Carga de grid Cliente "
    ''' <summary>
    ''' Copies datos into the temporary table #datosD, appends UserInfo.strUpdateModelos, and then
    ''' selects versions joined to SUBSEG and SEG_ID for the user's working copy. The first 100 rows
    ''' are returned unless todas is True.
    ''' </summary>
    Private Sub CargarGrid(ByVal todas As Boolean)
        Try

            Dim SQL As String

            SQL = "select * into #datosD from datos "
            SQL = SQL + UserInfo.strUpdateModelos

            SQL = SQL & "SELECT TOP 100 SEG_ID.MERCADO, SUBSEG.SEG as SEGMENTO, SUBSEG.SUBSEG as SUBSEGMENTO," &
                        "DATOS.MARCA, DATOS.MODELO, DATOS.VERSION,DATOS.NUMCIL,DATOS.FUEL,DATOS.EMISIONES,DATOS.MODELYEAR,DATOS.SERIEANIO,DATOS.SERIEMES,DATOS.CC, DATOS.CV, DATOS.PESO,DATOS.PRECIO, DATOS.PROMOCION, DATOS.EQUIPA, DATOS.TRACCION, DATOS.BODYTYPE, DATOS.NPTAS, DATOS.CAMBIO " &
                        "FROM #datosD as DATOS, SUBSEG, SEG_ID " &
                        "WHERE DATOS.PRICARID = SEG_ID.PRICARID " &
                        "AND SEG_ID.SEG = SUBSEG.SEG " &
                        "AND SEG_ID.SUBSEG = SUBSEG.SUBSEG " &
                        "AND SEG_ID.IDUNICO = SUBSEG.IDUNICO " &
                        "AND SEG_ID.ID_SEG = SUBSEG.ID_SEG " &
                        "AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' "
            ' For 2wm products, the whole statement built above is replaced by one with a shorter
            ' column set and aliased headers, such as CICLOS, [AÑO SER] and [MES SER]. The filters
            ' below are appended to whichever text remains.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                SQL = "select * into #datosD from datos "
                SQL = SQL + UserInfo.strUpdateModelos

                SQL = SQL & "SELECT TOP 100 SEG_ID.MERCADO, SUBSEG.SEG as SEGMENTO, SUBSEG.SUBSEG as SUBSEGMENTO," &
                    "DATOS.MARCA, DATOS.MODELO,DATOS.NPTAS as CICLOS, DATOS.NUMCIL,DATOS.CC, DATOS.CV,DATOS.EMISIONES,DATOS.SERIEANIO as [AÑO SER],DATOS.SERIEMES as [MES SER],DATOS.PESO,DATOS.PRECIO, DATOS.PROMOCION " &
                    "FROM #datosD as DATOS, SUBSEG as SUBSEG, SEG_ID as SEG_ID " &
                    "WHERE DATOS.PRICARID = SEG_ID.PRICARID " &
                    "AND SEG_ID.SEG = SUBSEG.SEG " &
                    "AND SEG_ID.SUBSEG = SUBSEG.SUBSEG " &
                    " AND SEG_ID.IDUNICO = SUBSEG.IDUNICO " &
                    "AND SEG_ID.ID_SEG = SUBSEG.ID_SEG " &
                    "AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "' "
            End If

            ' Each non-empty selection adds an IN clause. An empty one adds nothing, so that level
            ' is not filtered.
            If VarProducto.Var_Mercado <> "" Then
                SQL = SQL & " AND SEG_ID.MERCADO In (" & VarProducto.Var_Mercado & ") "
            End If
            If VarProducto.Var_Seg <> "" Then
                SQL = SQL & " AND SUBSEG.SEG In (" & VarProducto.Var_Seg & ") "
            End If
            If VarProducto.Var_SubSeg <> "" Then
                SQL = SQL & " AND SUBSEG.SUBSEG In (" & VarProducto.Var_SubSeg & ") "
            End If
            ' Sorting by market, segment and subsegment first keeps equal values in adjacent rows,
            ' which AllowCellMerge needs to join them.
            SQL = SQL & " ORDER BY SEG_ID.MERCADO,SUBSEG.SEG, SUBSEG.SUBSEG,DATOS.MARCA,DATOS.MODELO, DATOS.VERSION;"

            ' Replace removes every "TOP 100" in the text, so "SELECT TOP 100 SEG_ID…" becomes
            ' "SELECT  SEG_ID…" and all matching rows come back.
            If todas Then
                SQL = Replace(SQL, "TOP 100", "")
            End If

            Dim dtDatosCliente As New DataSet
            dtDatosCliente = WebDs.MyReader(SQL, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            Dim vista As New DataView(dtDatosCliente.Tables("Table"))
            grdCliente.DataSource = vista
            ' The count comes from the bound view, formatted with group separators. For example,
            ' 1234 shows as "1,234" or "1.234" depending on the current culture.
            gvCliente.ViewCaption = Format(vista.Count, "#,0") & " versiones seleccionadas"

            gvCliente.OptionsView.AllowCellMerge = mostrarMezclados

            grdCliente.Visible = True
        Catch ex As SqlException
            MessageBox.Show("Error llenando Grid de Datos: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
End Namespace
