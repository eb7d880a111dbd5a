' Lets the user browse rows of DATOS (brand, model, version and technical columns) that are
' assigned to the segments of the current segmentation. Three cascading list boxes (markets,
' segments, subsegments) narrow a grid filled by SQL run through WebDs.MyReader. ComprobarCombos
' turns the list selections into quoted, comma-separated IN lists held in VarProducto, and both
' the next list's query and CargarGrid read them, so it must run before those queries. The
' cargando flag makes the mouse-up handlers ignore clicks while lists are refilled in code. A
' popup menu lists the segmentations open to the user; picking one changes UserInfo.idSeg and
' reloads the markets.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports SIMMIX.Declaraciones

Namespace SIMMIX_SEG
Public Class frmSegmentacion2
    ''' <summary>
    ''' While True, the list mouse-up handlers return at once, so selection changes made in code
    ''' while lists are refilled do not start new queries.
    ''' </summary>
    Dim cargando As Boolean = False
    Dim Var_Mercado As String
    Dim Var_Seg As String
    Dim Var_SubSeg As String
    Dim MyDataSet As New DataSet
    Dim Continuar As Boolean = False
    Dim MyFiltros As New _Filtros
    Dim MyGrid As Object = New DevExpress.XtraGrid.GridControl
    Dim MyGridView As Object = New DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' Follows chkTodas_new; CargarGrid removes its TOP 100 limit when this is True.
    ''' </summary>
    Dim todasMarcadas As Boolean = False
    ''' <summary>
    ''' Follows chk_unirfilas; CargarGrid copies it into AllowCellMerge on every reload.
    ''' </summary>
    Dim mostrarMezclados As Boolean = False
    ''' <summary>
    ''' Plain holder with one string per filter field; the form keeps one instance in MyFiltros.
    ''' </summary>
    Friend Class _Filtros
        Public Mercado As String
        Public Tipo As String
        Public SubTipo As String
        Public Marca As String
        Public Modelo As String
        Public Version As String
        Public CC As String
        Public CV As String
        Public Peso As String
        Public Precio As String
        Public ModelYear As String
        Public NumCil As String
        Public Fuel As String
        Public Traccion As String
        Public BodyType As String
        Public Nptas As String
        Public Cambio As String
        Public Promocion As String
        Public Equipa As String
        Public SerieAnio As String
        Public SerieMes As String
        Public Emisiones As String
        Public SinSegmento As String
    End Class
    ''' <summary>
    ''' Disposed and FormClosed both clear the open flag, so it is reset whichever of the two events
    ''' runs.
    ''' </summary>
    Private Sub frmSegmentacion2_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        FormsOpen.Segmentacion = False
    End Sub
    ''' <summary>
    ''' Clears the open flag, then asks App_Informacion to refresh its segmentation data.
    ''' </summary>
    Private Sub frmSegmentacion2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        FormsOpen.Segmentacion = False
        App_Informacion.ActualizarDatosSegmentación()
    End Sub
    ''' <summary>
    ''' Load lists the markets, shows the segmentation name in the tab caption and keeps the grid
    ''' hidden until the first list click; cargando stays True throughout.
    ''' </summary>
    Private Sub frmSegmentacion2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The property is shared, so this turns off the cross-thread check for every control in
        ' the process, not only this form.
        Control.CheckForIllegalCrossThreadCalls = False
        FormsOpen.Segmentacion = True
        cargando = True
        cargarMercado()
        Dim Tseg As New DataSet
        ' Reads the name of the current segmentation, with single quotes in idSeg doubled inside
        ' the literal.
        Tseg = WebDs.MyReader($"SELECT NOMBRE FROM Segmentaciones WHERE ID_SEG='{Replace(UserInfo.idSeg, "'", "''")}'", True, "CLAVE_WEBDS", "seg", UserInfo.DataBase)

        ' Rows(0) requires that the id exists; an empty result throws here.
        Dev_DockTab.SelectedTabPage.Text = "Segmentación --> " & Tseg.Tables("seg").Rows(0)("NOMBRE").ToString
        Dev_lstMercado.SetSelected(0, False)
        grdCliente.Visible = False
        cargando = False
    End Sub
    ''' <summary>
    ''' Fills the market list with markets that both appear in the current segmentation and are
    ''' granted to the user for this product and database, in posmercado order. It then clears the
    ''' segment and subsegment lists, because their contents depend on the market selection.
    ''' </summary>
    Private Sub cargarMercado()
        Dim n As DataSet
        Dim strSql As String
        Dim i As Integer

        cargando = True

        Dev_lstMercado.Items.Clear()
        ' The distinct subquery reads the user's own database by name, while the permission table
        ' lives in administracionOnline. idSeg is inserted without quotes here, unlike in the Load
        ' query.
        strSql = $"SELECT sis.MERCADO FROM (select distinct mercado from [{UserInfo.DataBase}].dbo.Seg_Id_Segmentaciones WHERE ID_SEG = " & UserInfo.idSeg & ") sis,administracionOnline.dbo.usrMercadosOnline umo WHERE sis.MERCADO=umo.Mercado and umo.IdUser = '" & Replace(UserInfo.IdUser, "'", "''") & "' and umo.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and umo.Product='" & Replace(UserInfo.Product, "'", "''") & "' and umo.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado"

        n = WebDs.MyReader(strSql, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
        ' An empty result leaves the list empty, and ComprobarCombos then produces an empty market
        ' filter.
        If n.Tables("Table").Rows.Count > 0 Then
            For i = 0 To n.Tables("Table").Rows.Count - 1
                Dev_lstMercado.Items.Add(n.Tables("Table").Rows(i).Item(0).ToString)
            Next
        End If
        Dev_lstMercado.SetSelected(0, False)
        Dev_lstSegmento.Items.Clear()
        Dev_lstSubSegmento.Items.Clear()

        cargando = False
    End Sub
    ''' <summary>
    ''' Resets the client tab: it empties the two dependent lists, deselects every market, drops the
    ''' grid columns, binds an empty DataSet and hides the grid. Any other tab name does nothing.
    ''' </summary>
    Private Sub InicializarPestaña(ByVal pest As String)
        Select Case pest
            Case "Dev_TabCliente"
                ' VaciarListBox detaches DataSource before clearing, so lists that are bound to
                ' data are emptied as well.
                Dim ListBoxVaciar As New List(Of DevExpress.XtraEditors.ListBoxControl)
                ListBoxVaciar.Add(Dev_lstSegmento)
                ListBoxVaciar.Add(Dev_lstSubSegmento)
                VaciarListBox(ListBoxVaciar)

                For i As Integer = 0 To Dev_lstMercado.Items.Count - 1
                    Dev_lstMercado.SetSelected(i, False)
                Next

                ' With no columns defined, the grid builds them from the next data source, which
                ' matters because the two query variants in CargarGrid return different column
                ' sets.
                gvCliente.Columns.Clear()
                gvCliente.ViewCaption = "0 versiones seleccionadas"
                Dim Mds As New DataSet
                grdCliente.DataSource = Mds
                grdCliente.Visible = False

        End Select
    End Sub
    Private Sub Dev_DockTab_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Dev_DockTab.SelectedPageChanged
        InicializarPestaña(Dev_DockTab.SelectedTabPage.Name)
    End Sub
    Private Sub rgSeg_SelectedIndexChanged(sender As Object, e As EventArgs)
        InicializarPestaña("Dev_TabSegmentacion")
    End Sub
    ''' <summary>
    ''' Stores the merge choice and reruns the grid query on the client tab. It reuses the
    ''' VarProducto filters from the last ComprobarCombos call without recomputing them.
    ''' </summary>
    Private Sub chk_unirfilas_CheckedChanged(sender As Object, e As EventArgs) Handles chk_unirfilas.CheckedChanged
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        mostrarMezclados = CType(sender, DevExpress.XtraEditors.CheckEdit).Checked
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_TabCliente"
                CargarGrid(todasMarcadas)
        End Select
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds the segment list for the selected markets (or for all listed markets when none is
    ''' selected), then reloads the grid. DoEvents lets pending messages run before the selection is
    ''' read.
    ''' </summary>
    Private Sub Dev_lstMercado_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dev_lstMercado.MouseUp
        Dim i As Integer, sApoyo As String

        Application.DoEvents()
        ' Re-entrancy guard: a click that arrives while lists are being refilled is ignored.
        If cargando = True Then Exit Sub

        cargando = True

        sApoyo = ""

        Cursor.Current = Cursors.WaitCursor
        ' Clearing both dependent lists before ComprobarCombos makes Var_Seg and Var_SubSeg empty,
        ' so the grid then shows every segment in the chosen markets.
        Dev_lstSegmento.Items.Clear()
        Dev_lstSubSegmento.Items.Clear()

        ComprobarCombos()

        ' Var_Mercado is empty only when the market list has no items, because ComprobarCombos
        ' falls back to all markets.
        If VarProducto.Var_Mercado <> "" Then

            ' Selects the segments of this segmentation that have at least one assignment in the
            ' chosen markets, ordered by N.
            Dim strSql As String = " SELECT SEG,
                            N,
                            NOMBRE
                    FROM Seg_Segmentaciones AS s
                    WHERE EXISTS
                    (
                    SELECT *
                    FROM Seg_Id_Segmentaciones si
                    WHERE s.ID_SEG = si.ID_SEG
                          AND s.SEG = si.SEG
                          AND si.MERCADO IN (" & VarProducto.Var_Mercado & ")         AND s.ID_SEG = " & UserInfo.idSeg & ")
                ORDER BY N"

            Dim Blds As New DataSet
            Blds = WebDs.MyReader(strSql, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If Blds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To Blds.Tables("Table").Rows.Count - 1
                    ' N is padded to two digits: N=7 gives "07 | code" and N=12 gives "12 | code".
                    ' CDbl throws if N is not numeric. ComprobarCombos later strips everything up
                    ' to " | ".
                    If CDbl(Blds.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                        sApoyo = "0" & Blds.Tables("Table").Rows(i).Item(1).ToString
                    Else
                        sApoyo = Blds.Tables("Table").Rows(i).Item(1).ToString
                    End If
                    Dev_lstSegmento.Items.Add(sApoyo & " | " & Blds.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If

        End If

        ' At this point the grid is filtered by market only.
        CargarGrid(todasMarcadas)

        Dev_lstSegmento.SetSelected(0, False)
        cargando = False
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds the subsegment list for the selected segments and markets, then reloads the grid.
    ''' </summary>
    Private Sub Dev_lstSegmento_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dev_lstSegmento.MouseUp
        Dim i As Integer, sApoyo As String

        Application.DoEvents()

        ' Late-bound call on sender, which is typed Object.
        sender.refresh

        ' This check comes before the cargando guard. It ensures at least one segment is selected,
        ' so Var_Seg is never empty in the IN lists below.
        If sender.SelectedItem Is Nothing OrElse sender.SelectedItem.ToString = "" Then Exit Sub
        If cargando = True Then Exit Sub

        cargando = True

        sApoyo = ""
        Cursor.Current = Cursors.WaitCursor
        ' Clearing subsegments before ComprobarCombos leaves Var_SubSeg empty for the following
        ' grid load.
        Dev_lstSubSegmento.Items.Clear()

        ComprobarCombos()

        ' Subsegments of the selected segments that have assignments in the selected markets; the
        ' join on SEG, SUBSEG and ID_SEG ties each definition to its assignments.
        Dim strSql As String = "SELECT DISTINCT SUBSEG_SEGMENTACIONES.SUBSEG,N,NOMBRE FROM SEG_ID_SEGMENTACIONES, SUBSEG_SEGMENTACIONES WHERE SEG_ID_SEGMENTACIONES.ID_SEG='" & Replace(UserInfo.idSeg, "'", "''") & "' AND SEG_ID_SEGMENTACIONES.SEG=SUBSEG_SEGMENTACIONES.SEG AND SEG_ID_SEGMENTACIONES.SUBSEG=SUBSEG_SEGMENTACIONES.SUBSEG AND SEG_ID_SEGMENTACIONES.ID_SEG=SUBSEG_SEGMENTACIONES.ID_SEG AND MERCADO IN (" & VarProducto.Var_Mercado & ") AND SEG_ID_SEGMENTACIONES.SEG IN (" & VarProducto.Var_Seg & ") ORDER BY N"
        Dim Cds As New DataSet
        Cds = WebDs.MyReader(strSql, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
        If Cds.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Cds.Tables("Table").Rows.Count - 1
                If CDbl(Cds.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                    sApoyo = "0" & Cds.Tables("Table").Rows(i).Item(1).ToString
                Else
                    sApoyo = Cds.Tables("Table").Rows(i).Item(1).ToString
                End If
                Dev_lstSubSegmento.Items.Add(sApoyo & " | " & Cds.Tables("Table").Rows(i).Item(0).ToString)
            Next
        Else
            ' Fallback when no subsegment has an assignment in those markets: it lists every
            ' subsegment defined for the selected segments, whatever the market.
            Cds = WebDs.MyReader("SELECT DISTINCT SUBSEG_SEGMENTACIONES.SUBSEG,N,NOMBRE FROM SUBSEG_SEGMENTACIONES WHERE ID_SEG='" & Replace(UserInfo.idSeg, "'", "''") & "' AND SEG in ( " & VarProducto.Var_Seg & ") ORDER BY N", True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If Cds.Tables("Table").Rows.Count > 0 Then
                For i = 0 To Cds.Tables("Table").Rows.Count - 1
                    If CDbl(Cds.Tables("Table").Rows(i).Item(1).ToString) < 10 Then
                        sApoyo = "0" & Cds.Tables("Table").Rows(i).Item(1).ToString
                    Else
                        sApoyo = Cds.Tables("Table").Rows(i).Item(1).ToString
                    End If
                    Dev_lstSubSegmento.Items.Add(sApoyo & " | " & Cds.Tables("Table").Rows(i).Item(0).ToString)
                Next
            End If
        End If
        ' Grid is filtered by markets and segments; subsegments are not yet chosen.
        CargarGrid(todasMarcadas)


        Dev_lstSubSegmento.SetSelected(0, False)
        cargando = False
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' There is no further list to refill, so it only recomputes the filters and reloads the grid,
    ''' and it does not set cargando.
    ''' </summary>
    Private Sub Dev_lstSubsegmento_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dev_lstSubSegmento.MouseUp
        Application.DoEvents()
        sender.refresh

        If sender.SelectedItem Is Nothing OrElse sender.selecteditem.ToString = "" Then Exit Sub

        If cargando = True Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ComprobarCombos()

        CargarGrid(todasMarcadas)

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Joins DATOS to the assignments and subsegment definitions of the current idSeg, adds an IN
    ''' filter for each non-empty VarProducto list, sorts the rows and binds them through a
    ''' DataView.
    ''' </summary>
    Private Sub CargarGrid(ByVal todas As Boolean)
        Try
            grdCliente.Visible = True

            Dim strSql As String = "SELECT TOP 100 SEG_ID_SEGMENTACIONES.MERCADO, SUBSEG_SEGMENTACIONES.SEG as SEGMENTO, SUBSEG_SEGMENTACIONES.SUBSEG as SUBSEGMENTO,DATOS.MARCA, DATOS.MODELO, DATOS.VERSION,DATOS.NUMCIL,DATOS.FUEL,DATOS.EMISIONES,DATOS.MODELYEAR,DATOS.SERIEANIO,DATOS.SERIEMES,DATOS.CC, DATOS.CV, DATOS.PESO,DATOS.PRECIO, DATOS.PROMOCION, DATOS.EQUIPA, DATOS.TRACCION, DATOS.BODYTYPE, DATOS.NPTAS, DATOS.CAMBIO FROM DATOS as DATOS, SUBSEG_SEGMENTACIONES as SUBSEG_SEGMENTACIONES, SEG_ID_SEGMENTACIONES as SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID = SEG_ID_SEGMENTACIONES.PRICARID AND SEG_ID_SEGMENTACIONES.SEG = SUBSEG_SEGMENTACIONES.SEG AND SEG_ID_SEGMENTACIONES.SUBSEG = SUBSEG_SEGMENTACIONES.SUBSEG AND SEG_ID_SEGMENTACIONES.ID_SEG = SUBSEG_SEGMENTACIONES.ID_SEG AND SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " "
            ' Products whose name starts with "2wm" get a shorter column set, with NPTAS shown as
            ' CICLOS and the series year and month renamed. Substring(0, 3) throws for a product
            ' name shorter than three characters.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                strSql = "SELECT TOP 100 SEG_ID_SEGMENTACIONES.MERCADO, SUBSEG_SEGMENTACIONES.SEG as SEGMENTO, SUBSEG_SEGMENTACIONES.SUBSEG as SUBSEGMENTO,DATOS.MARCA, DATOS.MODELO,DATOS.NPTAS as CICLOS, DATOS.NUMCIL,DATOS.CC, DATOS.CV,DATOS.EMISIONES,DATOS.SERIEANIO as [AÑO SER],DATOS.SERIEMES as [MES SER],DATOS.PESO,DATOS.PRECIO, DATOS.PROMOCION FROM DATOS as DATOS, SUBSEG_SEGMENTACIONES as SUBSEG_SEGMENTACIONES, SEG_ID_SEGMENTACIONES as SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID = SEG_ID_SEGMENTACIONES.PRICARID AND SEG_ID_SEGMENTACIONES.SEG = SUBSEG_SEGMENTACIONES.SEG AND SEG_ID_SEGMENTACIONES.SUBSEG = SUBSEG_SEGMENTACIONES.SUBSEG  AND SEG_ID_SEGMENTACIONES.ID_SEG = SUBSEG_SEGMENTACIONES.ID_SEG AND SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " "
            End If


            ' An empty list means no filter at that level.
            If VarProducto.Var_Mercado <> "" Then
                strSql = strSql & " AND SEG_ID_SEGMENTACIONES.MERCADO In (" & VarProducto.Var_Mercado & ") "
            End If
            If VarProducto.Var_Seg <> "" Then
                strSql = strSql & " AND SUBSEG_SEGMENTACIONES.SEG In (" & VarProducto.Var_Seg & ") "
            End If
            If VarProducto.Var_SubSeg <> "" Then
                strSql = strSql & " AND SUBSEG_SEGMENTACIONES.SUBSEG In (" & VarProducto.Var_SubSeg & ") "
            End If
            strSql = strSql & " ORDER BY SEG_ID_SEGMENTACIONES.MERCADO,SUBSEG_SEGMENTACIONES.SEG, SUBSEG_SEGMENTACIONES.SUBSEG,DATOS.MARCA,DATOS.MODELO, DATOS.VERSION;"

            ' Deleting the "TOP 100" text returns every row. Otherwise at most 100 rows come back,
            ' so with 2,345 matches the caption reads "100 versiones seleccionadas".
            If todas Then strSql = Replace(strSql, "TOP 100", "")

            Dim n As New DataSet
            n = WebDs.MyReader(strSql, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)

            Dim dtview As New DataView(n.Tables("Table"))
            grdCliente.DataSource = dtview
            ' "#,0" adds group separators according to the current culture.
            gvCliente.ViewCaption = Format(dtview.Count, "#,0") & " versiones seleccionadas"

            gvCliente.OptionsView.AllowCellMerge = mostrarMezclados

            grdCliente.Visible = True
        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error llenando Grid de Datos: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the market selection and the dependent lists and hides the grid, with cargando set so
    ''' the changes do not trigger queries. VarProducto keeps its previous values until the next
    ''' ComprobarCombos call.
    ''' </summary>
    Private Sub GCMercado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GCMercado.Click
        Try
            cargando = True
            grdCliente.Visible = False
            Cursor.Current = Cursors.WaitCursor
            For iZona As Integer = 0 To Dev_lstMercado.Items.Count() - 1
                Dev_lstMercado.SetSelected(iZona, False)
            Next
            Dev_lstSegmento.Items.Clear()
            Dev_lstSubSegmento.Items.Clear()

            Cursor.Current = Cursors.Default
            cargando = False
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Creates a button with the given tag, caption and name and adds it to the popup.
    ''' </summary>
    Private Sub CargarBotones(ByRef PopUp As DevExpress.XtraBars.PopupMenu, _
                                ByVal MyTag As String, _
                                ByVal MyCaption As String, _
                                ByVal MyName As String)
        Dim MyBoton As New DevExpress.XtraBars.BarButtonItem
        MyBoton.Tag = MyTag
        MyBoton.Caption = MyCaption
        MyBoton.Name = MyName
        PopUp.AddItem(MyBoton)
    End Sub
    ''' <summary>
    ''' Same as CargarBotones but creates a submenu, and returns it so that buttons can be nested
    ''' inside it.
    ''' </summary>
    Private Function CargarSubMenu(ByRef PopUp As DevExpress.XtraBars.PopupMenu, _
                                ByVal MyTag As String, _
                                ByVal MyCaption As String, _
                                ByVal MyName As String) As DevExpress.XtraBars.BarSubItem
        Dim MySubItem As New DevExpress.XtraBars.BarSubItem
        MySubItem.Tag = MyTag
        MySubItem.Caption = MyCaption
        MySubItem.Name = MyName
        PopUp.AddItem(MySubItem)
        Return MySubItem
    End Function
    ''' <summary>
    ''' Builds a popup of the segmentations linked to the user's IdUnico, grouped into submenus by
    ''' CARPETA, and shows it at the cursor.
    ''' </summary>
    Private Sub BarBtnAsignar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navSegmentacion.ElementClick
        Dim menuPrincipal As New DevExpress.XtraBars.PopupMenu
        With menuPrincipal
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .ShowCaption = True
        End With

        ' The placeholder token is replaced next: admins see every segmentation, others only those
        ' with VISIBLE=1.
        Dim strSql As String = "SELECT a.* FROM (Select ID_SEG,CARPETA,NOMBRE from Segmentaciones STR*VISIBLE*STR) a, (SELECT * FROM [dbo].[Segmentaciones_Usuarios] where ID_USER='" + Replace(UserInfo.IdUnico, "'", "''") + "') b where a.ID_SEG = b.ID_SEG ORDER BY CARPETA,ID_SEG"
        If UserInfo.AdminSeg Then
            strSql = strSql.Replace("STR*VISIBLE*STR", "")
        Else
            strSql = strSql.Replace("STR*VISIBLE*STR", "where VISIBLE=1")
        End If

        Dim Fichero As New DataSet
        Fichero = WebDs.MyReader(strSql, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
        Dim MyMarcaActual As String = ""
        Dim folder As New DevExpress.XtraBars.BarSubItem
        menuPrincipal.ItemLinks.Clear()
        ' Rows are sorted by CARPETA, so a new submenu starts each time the folder value changes;
        ' folders A, A, B give two submenus holding two buttons and one button.
        For i As Integer = 0 To Fichero.Tables("Table").Rows.Count - 1
            If MyMarcaActual <> Fichero.Tables("Table").Rows(i)("CARPETA") Then
                folder = CargarSubMenu(menuPrincipal, Fichero.Tables("Table").Rows(i)("CARPETA"), Fichero.Tables("Table").Rows(i)("CARPETA"), "CARPETA")
                ' One specific folder name gets its own glyph; all other folders share the
                ' database glyph.
                If Fichero.Tables("Table").Rows(i)("CARPETA").ToString = "* Mantenimiento PELRAVEL" Then
                    folder.Glyph = My.Resources.logo_pelravel_transparente
                Else
                    folder.Glyph = My.Resources.database
                End If
                MyMarcaActual = Fichero.Tables("Table").Rows(i)("CARPETA")
            End If
            Dim Mybtn As New DevExpress.XtraBars.BarButtonItem
            Mybtn.Glyph = My.Resources.Segmentacion
            ' The tag carries ID_SEG and the name "SEG" marks the item, which is how
            ' BarManager1_ItemClick recognizes it.
            Mybtn.Tag = Fichero.Tables("Table").Rows(i)("ID_SEG")
            Mybtn.Caption = Fichero.Tables("Table").Rows(i)("NOMBRE")
            Mybtn.Name = "SEG"
            CType(folder, DevExpress.XtraBars.BarLinkContainerItem).AddItem(Mybtn)
        Next
        menuPrincipal.ShowPopup(Cursor.Position)
    End Sub
    ''' <summary>
    ''' Turns the list selections into SQL IN lists: each item is wrapped in single quotes with
    ''' inner quotes doubled, the items are joined by commas, and the trailing comma is removed, so
    ''' markets A and B become 'A','B'. Markets fall back to every listed item when none is
    ''' selected; segments and subsegments stay empty when none is selected.
    ''' </summary>
    Private Sub ComprobarCombos()
        ' Works only on the client tab; on any other tab VarProducto keeps its earlier values.
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_TabCliente"
                VarProducto.Var_Mercado = ""
                If Dev_lstMercado.SelectedItems.Count > 0 Then
                    For i As Integer = 0 To Dev_lstMercado.SelectedItems.Count - 1
                        VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Replace(Dev_lstMercado.SelectedItems.Item(i).ToString, "'", "''") & "',"
                    Next
                    VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
                End If
                If VarProducto.Var_Mercado = "" Then
                    If Dev_lstMercado.Items.Count > 0 Then
                        For i As Integer = 0 To Dev_lstMercado.Items.Count - 1
                            VarProducto.Var_Mercado = VarProducto.Var_Mercado & "'" & Replace(Dev_lstMercado.Items.Item(i).ToString, "'", "''") & "',"
                        Next
                        VarProducto.Var_Mercado = VarProducto.Var_Mercado.Remove(VarProducto.Var_Mercado.Length - 1, 1)
                    End If
                End If

                VarProducto.Var_Seg = ""
                If Dev_lstSegmento.SelectedItems.Count > 0 Then
                    For i As Integer = 0 To Dev_lstSegmento.SelectedItems.Count - 1
                        ' InStr is 1-based. For "07 | S1", InStr returns 3, so pos is 5 and
                        ' Remove(0, 5) leaves "S1".
                        Dim pos As Integer = InStr(1, Dev_lstSegmento.SelectedItems.Item(i).ToString, " | ") + 2
                        VarProducto.Var_Seg = VarProducto.Var_Seg & "'" & Replace(Dev_lstSegmento.SelectedItems.Item(i).ToString.Remove(0, pos), "'", "''") & "',"
                    Next
                    VarProducto.Var_Seg = VarProducto.Var_Seg.Remove(VarProducto.Var_Seg.Length - 1, 1)
                End If


                VarProducto.Var_SubSeg = ""
                If Dev_lstSubSegmento.SelectedItems.Count > 0 Then
                    For i As Integer = 0 To Dev_lstSubSegmento.SelectedItems.Count - 1
                        Dim pos As Integer = InStr(1, Dev_lstSubSegmento.SelectedItems.Item(i).ToString, " | ") + 2

                        VarProducto.Var_SubSeg = VarProducto.Var_SubSeg & "'" & Replace(Dev_lstSubSegmento.SelectedItems.Item(i).ToString.Remove(0, pos), "'", "''") & "',"
                    Next
                    VarProducto.Var_SubSeg = VarProducto.Var_SubSeg.Remove(VarProducto.Var_SubSeg.Length - 1, 1)
                End If


        End Select
    End Sub
    ''' <summary>
    ''' Handles clicks in the segmentation popup. Items without a tag and submenu items (matched by
    ''' type name) are ignored.
    ''' </summary>
    Private Sub BarManager1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        If e.Link Is Nothing OrElse e.Link.Item.Tag Is Nothing OrElse e.Link.Item.ToString = ("DevExpress.XtraBars.BarSubItem") Then Exit Sub

        Dim Mybtn As DevExpress.XtraBars.BarButtonItem = Nothing
        Dim _idSeg = ""

        Select Case e.Link.Item.Name
            Case "CARPETA"
            ' Switches the active segmentation to the clicked button's ID_SEG, renames the tab and
            ' reloads the markets. The grid stays hidden until the next list click.
            Case "SEG"
                Mybtn = e.Link.Item

                Dim MyMenu As String = CStr(CType(e.Link.OwnerItem, DevExpress.XtraBars.BarSubItem).Tag)
                _idSeg = Mybtn.Tag

                UserInfo.idSeg = _idSeg
                Dev_DockTab.SelectedTabPage.Text = "Segmentación --> " & Mybtn.Caption
                cargarMercado()
                grdCliente.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' BeginUpdate and EndUpdate group the changes so each list repaints once.
    ''' </summary>
    Private Sub VaciarListBox(ByVal ListBoxABorrar As List(Of DevExpress.XtraEditors.ListBoxControl))
        For Each lst As DevExpress.XtraEditors.ListBoxControl In ListBoxABorrar
            With lst
                .BeginUpdate()
                .DataSource = Nothing
                .Items.Clear()
                .EndUpdate()
            End With
        Next
    End Sub
    ''' <summary>
    ''' Prints the grid on landscape A4 with 50-unit margins through the preview dialog, with cell
    ''' merging turned off while the document is built. Afterwards AllowCellMerge is set to True;
    ''' the next CargarGrid call reapplies mostrarMezclados.
    ''' </summary>
    Private Sub BarBtnImprimir_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navImprimir.ElementClick
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_TabCliente"
                gvCliente.OptionsView.AllowCellMerge = False
                Dim ps As New DevExpress.XtraPrinting.PrintingSystem
                Dim pcl As New DevExpress.XtraPrinting.PrintableComponentLink(ps)
                With pcl
                    .Component = grdCliente
                    .Margins.Left = 50
                    .Margins.Right = 50
                    .Margins.Top = 50
                    .Margins.Bottom = 50
                    .Landscape = True
                    .PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
                    .EnablePageDialog = True
                    .CreateDocument()
                End With

                ps.PreviewRibbonFormEx.ShowDialog(Me)
                gvCliente.OptionsView.AllowCellMerge = True
        End Select

    End Sub
    ''' <summary>
    ''' Recomputes the filters first, records the all-rows choice and reloads the grid on the client
    ''' tab.
    ''' </summary>
    Private Sub chkTodas_new_CheckedChanged(sender As Object, e As EventArgs) Handles chkTodas_new.CheckedChanged
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ComprobarCombos()

        todasMarcadas = CType(sender, DevExpress.XtraEditors.CheckEdit).Checked
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_TabCliente"
                CargarGrid(todasMarcadas)
        End Select
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
