' Fills and filters the market, segment and subsegment list boxes of the segmentation form, on
' both the client tab and the assignment tab. ComprobarCombos turns the current selections into
' quoted, comma-separated lists and stores them in the shared VarProducto fields. The click
' handlers read those lists, or the selected segment, to build SQL text, send it through
' WebDs.MyReader and refill the lists with "NN | code" entries. They then reload the grid with
' CargarGrid. The cargando flag is raised for the whole reload and cleared on both the success and
' error paths.
Imports PELRAVEL_Base
Imports SIMMIX.Declaraciones

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables propias del formulario"
#End Region

    ''' <summary>
    ''' Clears the market selection before calling ComprobarCombos. With nothing selected, the
    ''' market filter falls back to every listed market. The segment list is then rebuilt for that
    ''' full set, and the subsegment list is left empty.
    ''' </summary>
    Private Sub GCMercado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GCMercado.Click
        Try
            cargando = True
            Cursor.Current = Cursors.WaitCursor

            Dim x As Integer
            For x = 0 To Dev_lstMercado.Items.Count
                Dev_lstMercado.SetSelected(x, False)
            Next

            ' Must run after the deselection and before the query is built, because the query
            ' reads VarProducto.Var_Mercado.
            ComprobarCombos()
            Dev_lstSegmento.Items.Clear()
            Dev_lstSubSegmento.Items.Clear()

            Dim sel As String
            ' The whole text goes out as one batch. Datos is copied into the temporary table
            ' #datosD, UserInfo.strUpdateModelos is spliced in next, and the selects join against
            ' #datosD.
            sel = "select * into #datosD from datos "
            sel = sel & UserInfo.strUpdateModelos
            ' First half of the union: segments of this segmentation and IdUnico that have an
            ' SEG_ID row whose PRICARID appears in the copied data.
            sel = sel & "SELECT DISTINCT SEG.SEG,SEG.N,SEG.NOMBRE " & _
            "FROM (SEG_ID AS SEG_ID INNER JOIN #datosD DATOS ON SEG_ID.PRICARID = DATOS.PRICARID AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "') INNER JOIN SEG ON SEG_ID.SEG = SEG.SEG AND SEG_ID.IDUNICO = SEG.IDUNICO " & _
            "WHERE SEG_ID.ID_SEG = " & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "' "
            ' Var_Mercado is empty only when the market list itself is empty. In that case the
            ' market restriction is dropped.
            If Not VarProducto.Var_Mercado = "" Then
                sel = sel & " AND SEG_ID.MERCADO In (" & VarProducto.Var_Mercado & ") "
            End If
            ' Second half: segments with no SEG_ID row at all, found by the left join with a null
            ' match, so they are listed even without data. UNION also removes rows repeated across
            ' both halves.
            sel = sel & " union " & _
          "SELECT DISTINCT SEG.SEG,SEG.N,SEG.NOMBRE " & _
          "FROM  SEG AS SEG LEFT JOIN SEG_ID AS SEG_ID ON SEG_ID.SEG = SEG.SEG " & _
          " WHERE SEG.ID_SEG=" & UserInfo.idSeg & " AND SEG.IDUNICO='" & UserInfo.IdUnico & "' " & _
          " AND SEG_ID.SEG is null"
            sel = sel & " ORDER BY SEG.N"

            Dim dsPOS As New DataSet
            dsPOS = WebDs.MyReader(sel, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
            If dsPOS.Tables("Table").Rows.Count > 0 Then
                For i = 0 To dsPOS.Tables("Table").Rows.Count - 1
                    Dim Orden As String
                    ' Pads N below 10 with one zero so the text sorts with two digits. For
                    ' example, N=7 with code ABC gives "07 | ABC", and N=12 gives "12 | ...". A
                    ' non-numeric N makes CDbl throw, which ends in the error message.
                    If CDbl(dsPOS.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                        Orden = "0" & dsPOS.Tables("Table").Rows(i).Item(1).ToString
                    Else
                        Orden = dsPOS.Tables("Table").Rows(i).Item(1).ToString
                    End If
                    Dev_lstSegmento.Items.Add(Orden & " | " & dsPOS.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If

            grdCliente.Visible = True
            ' Reloads the grid only after the segment list has been rebuilt.
            CargarGrid(todasMarcadas)

            Dim y As Integer
            For y = 0 To Dev_lstSegmento.Items.Count
                Dev_lstSegmento.SetSelected(y, False)
            Next

            For y = 0 To Dev_lstSubSegmento.Items.Count
                Dev_lstSubSegmento.SetSelected(y, False)
            Next
            ' Hidden because the subsegment list was just emptied and no segment is selected.
            Me.btnMostrarAllSubseg.Visible = False

            Cursor.Current = Cursors.Default
            cargando = False
        Catch ex As Exception
            MessageBox.Show("Error rellenando la lista de mercados " + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cargando = False
        End Try
    End Sub

    ''' <summary>
    ''' Chooses its source lists by the name of the active dock tab. Dev_TabCliente reads the
    ''' Dev_lst lists and Dev_TabSegmentacion reads the Dev_lstAsig lists. Any other tab leaves the
    ''' three VarProducto fields as they were.
    ''' </summary>
    Private Sub ComprobarCombos()
        Dim donde As String
        donde = Me.Dev_DockTab.SelectedTabPage.Name

        Select Case donde
            Case "Dev_TabCliente"
                VarProducto.Var_Mercado = ""
                Dim x As Integer
                If Dev_lstMercado.SelectedItems.Count > 0 Then
                    For x = 0 To Dev_lstMercado.SelectedItems.Count - 1
                        ' Each item is wrapped in single quotes with embedded quotes doubled, and
                        ' the trailing comma is removed afterwards. For example, O'Neil and Norte
                        ' give 'O''Neil','Norte', ready for an SQL IN list.
                        VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Dev_lstMercado.SelectedItems(x).ToString().Replace("'", "''") & "',"
                    Next
                    VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
                End If
                ' With no market selected, every market in the list is used. If the list is empty
                ' too, the value stays "".
                If VarProducto.Var_Mercado = "" Then
                    If Dev_lstMercado.Items.Count > 0 Then
                        For x = 0 To Dev_lstMercado.Items.Count - 1
                            VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Dev_lstMercado.Items(x).ToString().Replace("'", "''") & "',"
                        Next
                        VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
                    End If
                End If

                ' Segments and subsegments have no fallback. With nothing selected, Var_Seg and
                ' Var_SubSeg stay "".
                VarProducto.Var_Seg = ""
                Dim p As Integer
                If Dev_lstSegmento.SelectedItems.Count > 0 Then
                    For x = 0 To Dev_lstSegmento.SelectedItems.Count - 1
                        ' InStr is 1-based, so adding 2 gives the 0-based length through the end
                        ' of the separator. For "07 | ABC", InStr returns 3, p is 5, and Remove(0,
                        ' 5) leaves "ABC".
                        p = InStr(1, Dev_lstSegmento.SelectedItems(x).ToString(), " | ") + 2
                        VarProducto.Var_Seg = VarProducto.Var_Seg & "'" & Dev_lstSegmento.SelectedItems(x).ToString().Remove(0, p).Replace("'", "''") & "',"
                    Next
                    VarProducto.Var_Seg = VarProducto.Var_Seg.Remove(VarProducto.Var_Seg.Length - 1, 1)
                End If

                VarProducto.Var_SubSeg = ""
                If Dev_lstSubSegmento.SelectedItems.Count > 0 Then
                    For x = 0 To Dev_lstSubSegmento.SelectedItems.Count - 1
                        p = InStr(1, Dev_lstSubSegmento.SelectedItems(x).ToString(), " | ") + 2
                        VarProducto.Var_SubSeg = VarProducto.Var_SubSeg & "'" & Dev_lstSubSegmento.SelectedItems(x).ToString().Remove(0, p).Replace("'", "''") & "',"
                    Next
                    VarProducto.Var_SubSeg = VarProducto.Var_SubSeg.Remove(VarProducto.Var_SubSeg.Length - 1, 1)
                End If
            ' Same steps as the client tab, applied to the assignment-tab lists.
            Case "Dev_TabSegmentacion"
                VarProducto.Var_Mercado = ""
                Dim x As Integer
                If Dev_lstAsigMercado.SelectedItems.Count > 0 Then
                    For x = 0 To Dev_lstAsigMercado.SelectedItems.Count - 1
                        VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Dev_lstAsigMercado.SelectedItems(x).ToString().Replace("'", "''") & "',"
                    Next
                    VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
                End If
                If VarProducto.Var_Mercado = "" Then
                    If Dev_lstAsigMercado.Items.Count > 0 Then
                        For x = 0 To Dev_lstAsigMercado.Items.Count - 1
                            VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Dev_lstAsigMercado.Items(x).ToString().Replace("'", "''") & "',"
                        Next
                        VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
                    End If
                End If

                VarProducto.Var_Seg = ""
                Dim p As Integer
                If Dev_lstAsigSegmento.SelectedItems.Count > 0 Then
                    For x = 0 To Dev_lstAsigSegmento.SelectedItems.Count - 1
                        p = InStr(1, Dev_lstAsigSegmento.SelectedItems(x).ToString(), " | ") + 2
                        VarProducto.Var_Seg = VarProducto.Var_Seg & "'" & Dev_lstAsigSegmento.SelectedItems(x).ToString().Remove(0, p).Replace("'", "''") & "',"
                    Next
                    VarProducto.Var_Seg = VarProducto.Var_Seg.Remove(VarProducto.Var_Seg.Length - 1, 1)
                End If

                VarProducto.Var_SubSeg = ""
                If Dev_lstAsigSubsegmento.SelectedItems.Count > 0 Then
                    For x = 0 To Dev_lstAsigSubsegmento.SelectedItems.Count - 1
                        p = InStr(1, Dev_lstAsigSubsegmento.SelectedItems(x).ToString(), " | ") + 2
                        VarProducto.Var_SubSeg = VarProducto.Var_SubSeg & "'" & Dev_lstAsigSubsegmento.SelectedItems(x).ToString().Remove(0, p).Replace("'", "''") & "',"
                    Next
                    VarProducto.Var_SubSeg = VarProducto.Var_SubSeg.Remove(VarProducto.Var_SubSeg.Length - 1, 1)
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Runs only when a segment is selected, and uses the first selected one. It lists every
    ''' subsegment of that segment from subseg, with no market filter.
    ''' </summary>
    Private Sub btnMostrarAllSubseg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMostrarAllSubseg.Click
        Dim dsPOS As New DataSet
        Try
            If Me.Dev_lstSegmento.SelectedItems.Count > 0 Then
                Dim Seg As String = Me.Dev_lstSegmento.SelectedItems(0).ToString
                cargando = True
                Cursor.Current = Cursors.WaitCursor
                Me.Dev_lstSubSegmento.Items.Clear()

                ' IndexOf is 0-based here. For "07 | ABC", the bar is at 3, and Substring(5)
                ' yields "ABC", the same code ComprobarCombos extracts.
                dsPOS = WebDs.MyReader("Select distinct SUBSEG,N,NOMBRE " & _
                                "from subseg " & _
                                "where IDUNICO = '" & UserInfo.IdUnico & "' " & _
                                "and seg = '" & Seg.Substring(Seg.IndexOf("|") + 2).Replace("'", "''") & "' " & _
                                "Order by N ", True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
                If dsPOS.Tables("Table").Rows.Count > 0 Then
                    For i = 0 To dsPOS.Tables("Table").Rows.Count - 1
                        Dim Orden As String
                        ' Uses the same two-digit padding of N as the segment list.
                        If CDbl(dsPOS.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                            Orden = "0" & dsPOS.Tables("Table").Rows(i).Item(1).ToString
                        Else
                            Orden = dsPOS.Tables("Table").Rows(i).Item(1).ToString
                        End If
                        Me.Dev_lstSubSegmento.Items.Add(Orden & " | " & dsPOS.Tables("Table").Rows(i).Item(0).ToString)
                    Next
                End If
                Me.grdCliente.Visible = True
                ' Reloads the grid after the subsegment list is refilled.
                CargarGrid(Me.todasMarcadas)

                Dim y As Integer
                For y = 0 To Me.Dev_lstSubSegmento.Items.Count
                    Me.Dev_lstSubSegmento.SetSelected(y, False)
                Next
                For y = 0 To Me.Dev_lstMercado.Items.Count
                    Me.Dev_lstMercado.SetSelected(y, False)
                Next
                Cursor.Current = Cursors.Default
                cargando = False
            End If
        Catch ex As Exception
            MessageBox.Show("Error rellenando subsegmentos: " + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Cursors.Default
            cargando = False
        End Try
    End Sub

    ''' <summary>
    ''' Detaches any data source and clears the items of each given list box, so a list ends up
    ''' empty whether it was bound or filled by hand. BeginUpdate and EndUpdate group both changes
    ''' into a single refresh per list.
    ''' </summary>
    Private Sub VaciarListBox(ByVal ListBoxABorrar As List(Of DevExpress.XtraEditors.ListBoxControl))
        For Each ListOrder As DevExpress.XtraEditors.ListBoxControl In ListBoxABorrar
            ListOrder.BeginUpdate()
            ListOrder.DataSource = Nothing
            ListOrder.Items.Clear()
            ListOrder.EndUpdate()
        Next
    End Sub


End Class
End Namespace
