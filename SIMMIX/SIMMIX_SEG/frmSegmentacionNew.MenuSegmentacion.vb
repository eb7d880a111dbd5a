Imports System.Collections.Generic
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports SIMMIX.Declaraciones

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the last popup built by navPublicar or navAsignar, so that the next click can dispose
    ''' it together with every item it created.
    ''' </summary>
    Private PopupAnterior As PopupMenu

    ''' <summary>
    ''' Does nothing when no popup is held. Items are gathered before the popup is disposed, so the
    ''' walk reads the links of a popup that is still intact. Each gathered item is then disposed,
    ''' and the field is cleared so a second call returns at once.
    ''' </summary>
    Private Sub LiberarPopupAnterior()
        If PopupAnterior Is Nothing Then Exit Sub
        Dim Items As New List(Of BarItem)
        ReunirItems(PopupAnterior.ItemLinks, Items)
        PopupAnterior.Dispose()
        For Each It As BarItem In Items
            It.Dispose()
        Next
        PopupAnterior = Nothing
    End Sub

    ''' <summary>
    ''' Depth-first walk: each link's item is added, and a BarSubItem is followed into its own
    ''' links. A popup with "Crear nueva" and the "Asignar a existente" submenu holding two buttons
    ''' yields four items: the button, the submenu, then its two children.
    ''' </summary>
    Private Sub ReunirItems(ByVal Links As BarItemLinkCollection, ByVal Items As List(Of BarItem))
        For Each Link As BarItemLink In Links
            Items.Add(Link.Item)
            If TypeOf Link.Item Is BarSubItem Then ReunirItems(CType(Link.Item, BarSubItem).ItemLinks, Items)
        Next
    End Sub

    ''' <summary>
    ''' Builds the publish popup. The "Crear nueva" button is always present. A submenu tagged "mod"
    ''' is added with one button per saved segmentation the user may see. Every button is named
    ''' "Up_Segmentacion", which is how BarManager1_ItemClick routes the click to the Upload action.
    ''' </summary>
    Private Sub navPublicar_ItemClick(sender As Object, e As NavElementEventArgs) Handles navPublicar.ElementClick
        Dim Pop_Segmentacion As PopupMenu
        Dim Btn_Segmentacion As BarButtonItem
        Dim SQL As String
        Dim Ds_Segmentaciones As New DataSet

        ' The old popup is released before the new one takes its place, so only one popup and its
        ' items are kept alive.
        LiberarPopupAnterior()
        Pop_Segmentacion = New PopupMenu
        PopupAnterior = Pop_Segmentacion
        ' The popup is tied to BarManager1, so clicks on its items reach BarManager1_ItemClick.
        Pop_Segmentacion.Manager = Me.BarManager1
        Pop_Segmentacion.MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Pop_Segmentacion.ShowCaption = False

        ' Rows come from Segmentaciones outside the '* Mantenimiento PELRAVEL' folder. They are
        ' joined to the current user's rows in Segmentaciones_Usuarios, leaving out any ID_SEG
        ' whose NOMBRE is 'PELRAVEL', and sorted by CARPETA and then ID_SEG.
        SQL = "SELECT a.* " _
              & "FROM (Select ID_SEG,CARPETA,NOMBRE from Segmentaciones WHERE CARPETA<>'* Mantenimiento PELRAVEL') a, " _
              & "(SELECT * FROM [dbo].[Segmentaciones_Usuarios] where ID_USER='" & Declaraciones.UserInfo.IdUnico & "' " _
              & " AND ID_SEG not in (SELECT ID_SEG FROM Segmentaciones where NOMBRE='PELRAVEL')) b where a.ID_SEG = b.ID_SEG " _
              & "ORDER BY CARPETA,ID_SEG "

        Ds_Segmentaciones = WebDs.MyReader(SQL, True, "<webds-password>", "Table", Declaraciones.UserInfo.DataBase)
        Pop_Segmentacion.ItemLinks.Clear()

        Btn_Segmentacion = New BarButtonItem
        ' The Tag "crear" is what BarManager1_ItemClick checks to call CrearNuevaSegmentacion
        ' instead of ModificarSegmentacion.
        Btn_Segmentacion.Tag = "crear"
        Btn_Segmentacion.Caption = "Crear nueva"
        Btn_Segmentacion.Name = "Up_Segmentacion"

        Pop_Segmentacion.AddItem(Btn_Segmentacion)

        ' The submenu is created only when at least one row comes back. Otherwise the popup holds
        ' just the create button.
        If Ds_Segmentaciones.Tables.Count > 0 Then
            If Ds_Segmentaciones.Tables(0).Rows.Count > 0 Then
                Dim Item As New DevExpress.XtraBars.BarSubItem

                ' The submenu Tag "mod" becomes IdSegmentacion in BarManager1_ItemClick when one
                ' of its child buttons is clicked.
                Item = CargarSubMenu(Pop_Segmentacion, "mod", "Asignar a existente", "Up_Redes")

                For conta As Integer = 0 To Ds_Segmentaciones.Tables("Table").Rows.Count - 1
                    Dim Btn_SegUp As New DevExpress.XtraBars.BarButtonItem

                    ' The Tag holds ID_SEG and the Caption holds NOMBRE. On click, a tag other
                    ' than "crear" is moved into NombreSegmentacion, so a row with ID_SEG 7
                    ' reaches ModificarSegmentacion as the text "7".
                    Btn_SegUp.Tag = Ds_Segmentaciones.Tables("Table").Rows.Item(conta)("ID_SEG")
                    Btn_SegUp.Caption = Ds_Segmentaciones.Tables("Table").Rows.Item(conta)("NOMBRE")
                    Btn_SegUp.Name = "Up_Segmentacion"

                    Item.AddItem(Btn_SegUp)
                Next
            End If
        End If

        ' The popup opens at the mouse position, next to the navigation element that was clicked.
        Pop_Segmentacion.ShowPopup(Cursor.Position)
    End Sub

    ''' <summary>
    ''' Adds one plain button to PopUp. The Name given here is the key BarManager1_ItemClick
    ''' switches on.
    ''' </summary>
    Private Sub CargarBotones(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String)
        Dim Btn As New DevExpress.XtraBars.BarButtonItem

        Btn.Tag = MyTag
        Btn.Caption = MyCaption
        Btn.Name = MyName

        PopUp.AddItem(Btn)
    End Sub

    ''' <summary>
    ''' Works like CargarBotones but adds a BarSubItem and returns it, so the caller can hang child
    ''' buttons under it.
    ''' </summary>
    Private Function CargarSubMenu(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String) As DevExpress.XtraBars.BarSubItem
        Dim Item As New DevExpress.XtraBars.BarSubItem

        Item.Tag = MyTag
        Item.Caption = MyCaption
        Item.Name = MyName

        PopUp.AddItem(Item)
        Return Item
    End Function

    ''' <summary>
    ''' Builds the assignment popup from the SUBSEG rows of the current idSeg and IdUnico, with one
    ''' submenu per SEG and one button per SUBSEG. A click on a button moves the filtered versions
    ''' to that segment and subsegment in BarManager1_ItemClick.
    ''' </summary>
    Private Sub navAsignar_ItemClick(sender As Object, e As NavElementEventArgs) Handles navAsignar.ElementClick
        Dim Pop_Segmentos As PopupMenu
        Dim SQL As String
        Dim Ds_Seg As New DataSet
        Dim SegAct As String

        LiberarPopupAnterior()
        Pop_Segmentos = New PopupMenu
        PopupAnterior = Pop_Segmentos
        Pop_Segmentos.Manager = Me.BarManager1
        Pop_Segmentos.MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Pop_Segmentos.ShowCaption = True

        ' Rows are sorted by SEG (column 1) and then N, so rows of one SEG are adjacent and the
        ' loop below can start a submenu whenever SEG changes.
        SQL = "SELECT SEG, SUBSEG, N " _
              & "FROM SUBSEG " _
              & "WHERE ID_SEG=" & Declaraciones.UserInfo.idSeg & " AND " _
              & "IDUNICO='" & Declaraciones.UserInfo.IdUnico & "' " _
              & "ORDER BY 1,N "

        Ds_Seg = WebDs.MyReader(SQL, True, "<webds-password>", "Table", Declaraciones.UserInfo.DataBase)
        ' SegAct starts empty, so the first row with a non-empty SEG opens a submenu.
        SegAct = ""
        Dim TreeSeg As New DevExpress.XtraBars.BarSubItem

        Pop_Segmentos.ItemLinks.Clear()
        For conta As Integer = 0 To Ds_Seg.Tables("Table").Rows.Count - 1
            ' Rows (A,A1), (A,A2), (B,B1) give submenu A holding A1 and A2, then submenu B holding
            ' B1.
            If SegAct <> Ds_Seg.Tables("Table").Rows.Item(conta)("SEG") Then
                ' The submenu's Tag carries the SEG value. BarManager1_ItemClick reads it through
                ' e.Link.OwnerItem as SegDestino.
                TreeSeg = CargarSubMenu(Pop_Segmentos, Ds_Seg.Tables("Table").Rows.Item(conta)("SEG"), Ds_Seg.Tables("Table").Rows.Item(conta)("SEG"), "Seg")
                SegAct = Ds_Seg.Tables("Table").Rows.Item(conta)("SEG")
            End If

            Dim Btn_SubSeg As New DevExpress.XtraBars.BarButtonItem

            ' The button's Tag carries SUBSEG, and the Name "Subseg" routes the click to the
            ' Subsegmento action.
            Btn_SubSeg.Tag = Ds_Seg.Tables("Table").Rows.Item(conta)("SUBSEG")
            Btn_SubSeg.Caption = Ds_Seg.Tables("Table").Rows.Item(conta)("SUBSEG")
            Btn_SubSeg.Name = "Subseg"

            TreeSeg.AddItem(Btn_SubSeg)
        Next

        Pop_Segmentos.ShowPopup(Cursor.Position)
    End Sub

    ''' <summary>
    ''' A single handler serves every item of BarManager1. Links without a Tag and submenu headers
    ''' are ignored. The header test compares ToString with the type name, so it holds only while
    ''' ToString returns that name.
    ''' </summary>
    Private Sub BarManager1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarManager1.ItemClick
        If e.Link IsNot Nothing AndAlso e.Link.Item.Tag IsNot Nothing AndAlso e.Link.Item.ToString <> "DevExpress.XtraBars.BarSubItem" Then
            Dim SegDestino As String = ""
            Dim SubSegDestino As String = ""
            Dim Accion As String = ""
            Dim IdSegmentacion As String = ""
            Dim NombreSegmentacion As String = ""

            ' The first Select only maps the clicked item to an Accion and its arguments. The
            ' second Select carries the action out.
            Select Case e.Link.Item.Name
                Case "CARPETA", "Subseg"
                    Dim Btn_SubSeg As BarButtonItem = CType(e.Link.Item, BarButtonItem)

                    ' The destination segment comes from the parent submenu's Tag and the
                    ' subsegment from the button's own Tag.
                    SegDestino = CStr(CType(e.Link.OwnerItem, BarSubItem).Tag)
                    SubSegDestino = CStr(Btn_SubSeg.Tag)
                    Accion = "Subsegmento"
                Case "Seg"
                    ' "Seg" sets only Accion and leaves SegDestino and SubSegDestino empty.
                    Accion = "Segmento"
                Case "Down_Segmentacion"
                    Dim Btn_Down As BarButtonItem = CType(e.Link.Item, BarButtonItem)
                    Dim SubMenu As BarSubItem = CType(e.Link.OwnerItem, BarSubItem)

                    IdSegmentacion = CStr(Btn_Down.Tag)
                    NombreSegmentacion = Btn_Down.Caption
                    Accion = "Download"
                Case "Up_Segmentacion"
                    ' For "crear" the ID stays "crear". For any other tag, the tag becomes the
                    ' name and the parent submenu's Tag ("mod") becomes the ID.
                    IdSegmentacion = CStr(CType(e.Link.Item, BarButtonItem).Tag)
                    If IdSegmentacion <> "crear" Then
                        NombreSegmentacion = IdSegmentacion
                        IdSegmentacion = CStr(CType(e.Link.OwnerItem, BarSubItem).Tag)
                    End If
                    Accion = "Upload"
            End Select

            Select Case Accion
                Case "Segmento", "Subsegmento"
                    ' Only the "CARPETA"/"Subseg" path fills both destinations. A "Segmento" click
                    ' therefore returns here without changing anything.
                    If SegDestino = "" OrElse SubSegDestino = "" Then Exit Sub

                    Dim SQL As String = ""
                    Dim Fecha As DateTime

                    ' The versions to move are chosen by the active tab: the list selections on
                    ' Dev_TabCliente, or the same filters as the grid on Dev_TabSegmentacion.
                    Select Case Dev_DockTab.SelectedTabPage.Name
                        Case "Dev_TabCliente"
                            If Dev_lstSegmento.SelectedItems.Count < 1 Then
                                MessageBox.Show("Para poder traspasar las versiones de un SubSegmento a otro " & vbCrLf & "primero debe seleccionar, al menos, un Segmento.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                Exit Sub
                            End If

                            ' The UPDATE joins DATOS on PRICARID and is limited to the current
                            ' idSeg and IdUnico. Quotes in the destination values are doubled.
                            SQL = "UPDATE SEG_ID SET SEG='" & Replace(SegDestino, "'", "''") & "',SUBSEG='" & Replace(SubSegDestino, "'", "''") & "' FROM DATOS WHERE SEG_ID.ID_SEG=" & UserInfo.idSeg & " and SEG_ID.IDUNICO='" & UserInfo.IdUnico & "' and DATOS.PRICARID=SEG_ID.PRICARID "

                            ' ComprobarCombos runs right before the VarProducto values are read.
                            ' Those values are pasted as they are inside IN (...), so they must
                            ' already be comma-separated SQL literals.
                            ComprobarCombos()

                            If Declaraciones.VarProducto.Var_Mercado <> "" Then
                                SQL = SQL & " AND SEG_ID.MERCADO In (" & Declaraciones.VarProducto.Var_Mercado & ") "
                            End If
                            If Declaraciones.VarProducto.Var_Seg <> "" Then
                                SQL = SQL & " AND SEG_ID.SEG In (" & Declaraciones.VarProducto.Var_Seg & ") "
                            End If
                            If Declaraciones.VarProducto.Var_SubSeg <> "" Then
                                SQL = SQL & " AND SEG_ID.SUBSEG In (" & Declaraciones.VarProducto.Var_SubSeg & ") "
                            End If
                        Case "Dev_TabSegmentacion"
                            ' Nothing is moved when the grid shows no rows.
                            If gvAsignacion.RowCount < 1 Then Exit Sub

                            SQL = "UPDATE SEG_ID SET SEG='" & Replace(SegDestino, "'", "''") & "',SUBSEG='" & Replace(SubSegDestino, "'", "''") & "' FROM DATOS WHERE SEG_ID.ID_SEG='" & UserInfo.idSeg & "' and SEG_ID.IDUNICO='" & UserInfo.IdUnico & "' and DATOS.PRICARID=SEG_ID.PRICARID "

                            Dim Filtro As String = ""
                            ' ComprobarFiltros returns conditions with no leading AND, so " AND "
                            ' is added here. An empty filter moves every version of the
                            ' segmentation.
                            ComprobarFiltros(Filtro)
                            If Filtro.Length > 0 Then
                                SQL = SQL & " AND " & Filtro
                            End If
                    End Select

                    ' SQL stays empty when neither tab is active, and then no UPDATE is sent.
                    If SQL.Length > 0 Then WebDs.MyReader(SQL, False, "<webds-password>", "Table", UserInfo.DataBase)

                    ' The time is taken on the client and is the one shown in lblDatoLastMod.
                    Fecha = Now

                    ' The maintenance update is appended to the same SQL, so this batch sends the
                    ' reassignment again together with the ULTIMA_MOD stamp. When SQL was empty,
                    ' only the stamp runs.
                    SQL = SQL & "Update Segmentaciones_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' "
                    WebDs.MyReader(SQL, False, "<webds-password>", "Table", UserInfo.DataBase)

                    ' Continuar is set before InicializarPestaña runs. The refresh steps follow in
                    ' this order.
                    Continuar = True
                    InicializarPestaña(Dev_DockTab.SelectedTabPage.Name)
                    GCMercado_Click(sender, e)
                    ' The grid is reloaded with no filter. todasMarcadas decides whether the TOP
                    ' 100 limit applies.
                    CargarGridAsignacion("", todasMarcadas)

                    Me.lblLastMod.Visible = True
                    Me.lblDatoLastMod.Visible = True
                    Me.lblDatoLastMod.Text = Fecha.ToShortDateString & " " & Fecha.ToShortTimeString
                Case "Download"
                    ' Loads the chosen saved segmentation into the user's working tables, then
                    ' shows the controls that depend on a loaded segmentation.
                    CargarSegmentacion(IdSegmentacion, NombreSegmentacion)

                    chkUnirFilas.Visible = True
                    chkMostrarTodas.Visible = True
                    Dev_DockTab.Visible = True

                    ' Only the market lists are refilled. Every other list is cleared so no values
                    ' from the previous segmentation remain.
                    RellenarMercados()
                    Dev_lstSegmento.Items.Clear()
                    Dev_lstSubSegmento.Items.Clear()

                    RellenarMercadosAsignacion()
                    Dev_lstAsigSegmento.Items.Clear()
                    Dev_lstAsigSubsegmento.Items.Clear()
                    Dev_lstAsigMarca.Items.Clear()
                    Dev_lstAsigModelo.Items.Clear()
                    Dev_lstAsigSerieAnio.Items.Clear()
                    Dev_lstAsigSerieMes.Items.Clear()
                    Dev_lstAsigFuel.Items.Clear()
                    Dev_lstAsigCambio.Items.Clear()
                    Dev_lstAsigCC.Items.Clear()
                    Dev_lstAsigCv.Items.Clear()
                    Dev_lstAsigEmisiones.Items.Clear()
                    Dev_lstAsigTraccion.Items.Clear()
                    Dev_lstAsigNumCil.Items.Clear()
                    Dev_lstAsigNPtas.Items.Clear()
                    Dev_lstAsigBodytype.Items.Clear()
                    Dev_lstAsigPeso.Items.Clear()
                    Dev_lstAsigPrecio.Items.Clear()
                    Dev_lstAsigVersion.Items.Clear()
                    Dev_lstAsigPromocion.Items.Clear()
                Case "Upload"
                    ' Any ID other than "crear" or "mod" does nothing.
                    Select Case IdSegmentacion
                        Case "crear"
                            CrearNuevaSegmentacion()
                        Case "mod"
                            ModificarSegmentacion(NombreSegmentacion)
                    End Select
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Replaces the user's working copy with the saved segmentation idSeg in one batch. Existing
    ''' rows in seg, subseg, seg_id and Segmentaciones_Mantenimiento for IdUnico are deleted, copies
    ''' are inserted from the *_Segmentaciones tables, and a maintenance row is written with the
    ''' download date and a null ULTIMA_MOD. idSeg is joined unquoted, so it must be numeric text.
    ''' </summary>
    Private Sub CargarSegmentacion(ByVal idSeg As String, ByVal nombreSeg As String)
        Dim SQL As String
        Dim Ds As New DataSet

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The deletes cover every ID_SEG of this user, so a user holds one working
            ' segmentation at a time.
            SQL = "Delete seg_id where IDUNICO = '" & UserInfo.IdUnico.ToString & "' "
            SQL = SQL & "Delete subseg where IDUNICO = '" & UserInfo.IdUnico.ToString & "' "
            SQL = SQL & "Delete seg where IDUNICO = '" & UserInfo.IdUnico.ToString & "' "
            SQL = SQL & "Delete Segmentaciones_Mantenimiento where ID_USER = '" & UserInfo.IdUnico & "' "

            'Cargamos los segmentos en su tabla
            SQL = SQL & "Insert into seg (IDUNICO,ID_SEG,SEG,N,NOMBRE) "
            SQL = SQL & "Select '" & UserInfo.IdUnico.ToString & "', " & idSeg & ", SEG,N,NOMBRE "
            SQL = SQL & "from Seg_Segmentaciones where ID_SEG = " & idSeg & " "

            'Cargamos Subsegmentos en su tabla
            SQL = SQL & "Insert into subseg (IDUNICO,ID_SEG,SEG,SUBSEG,N,NOMBRE) "
            SQL = SQL & "Select '" & UserInfo.IdUnico.ToString & "', " & idSeg & ",SEG,SUBSEG,N,NOMBRE "
            SQL = SQL & "from Subseg_Segmentaciones where ID_SEG = " & idSeg & " "

            'Cargamos las PELRAVEL en su tabla
            SQL = SQL & "Insert into seg_id (IDUNICO,ID_SEG,PRICARID,MERCADO,SEG,SUBSEG) "
            SQL = SQL & "Select '" & UserInfo.IdUnico.ToString & "', " & idSeg & ",PRICARID,MERCADO,SEG,SUBSEG "
            SQL = SQL & "from Seg_Id_Segmentaciones where ID_SEG = " & idSeg & " "

            'Cargamos una entrada en Segmentaciones_Mantenimiento
            SQL = SQL & "Insert into Segmentaciones_Mantenimiento (ID_USER, ID_SEG, FECHA_DESCARGA,ULTIMA_MOD) "
            SQL = SQL & "values ('" & UserInfo.IdUnico & "', " & idSeg & ", getdate(), null) "

            'Sacamos los datos de la segmentación en su tabla
            SQL = SQL & "Select * from Segmentaciones where ID_SEG = " & idSeg & " "

            ' The last statement is the only SELECT, so table 0 holds the Segmentaciones row used
            ' for the caption.
            Ds = WebDs.MyReader(SQL, True, "<webds-password>", "Table", UserInfo.DataBase)

            ' Both grids are unbound so they stop showing the previous segmentation.
            grdAsignacion.DataSource = Nothing
            grdCliente.DataSource = Nothing

            ' idSeg is switched only after the batch succeeds, and later queries filter on it.
            Declaraciones.UserInfo.idSeg = idSeg

            If Ds.Tables.Count > 0 Then
                If Ds.Tables(0).Rows.Count > 0 Then
                    ' The caption reads "CARPETA - name" when the row exists, otherwise just the
                    ' name.
                    Me.lblNombreEmpresa.Text = Ds.Tables(0).Rows(0).Item("CARPETA").ToString & " - " & nombreSeg
                Else
                    Me.lblNombreEmpresa.Text = nombreSeg
                End If
            Else
                Me.lblNombreEmpresa.Text = nombreSeg
            End If

            Me.lblFechaDescarga.Visible = True
            Me.lblDatoFechaDesc.Visible = True
            Me.lblDatoFechaDesc.Text = Now().ToShortDateString & " " & Now().ToShortTimeString

            ' A fresh download has no modification yet, so the last-modified labels are hidden.
            Me.lblLastMod.Visible = False
            Me.lblDatoLastMod.Visible = False

            'Mostramos mensaje de segmentación cargada
            Funciones.MostrarInfo("Simmix_SEG", "Segmentación cargada corretamente.", Me)
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' On error the message is shown and frmProgressDialog is closed. The cursor is reset
            ' after the Try in both outcomes.
            MsgBox("Error cargando la segmentación: " & ex.Message, MsgBoxStyle.OkOnly, "Simmix")
            frmProgressDialog.Close()
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the current working segmentation under a new name. After the dialog closes,
    ''' procesoCancelado, nombreSeg, nombreCarpeta and visibleRed are read.
    ''' </summary>
    Private Sub CrearNuevaSegmentacion()
        Dim SQL As String
        Dim Ds As New DataSet
        Dim Myfrm As frmGuardarSegmentacion

        ' procesoCancelado is reset first so an earlier cancel does not carry over.
        procesoCancelado = False

        ' The form's default instance is used. Disposing it after ShowDialog makes the next access
        ' create a fresh one.
        Myfrm = frmGuardarSegmentacion
        Myfrm.GrpGrabarRedes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Myfrm.lblRed.Text = " Segmentación nueva"
        Myfrm.lblNombre.Text = "Indique el nombre con el que quiere guardar la nueva segmentación:"
        Myfrm.RedNombre = ""
        Myfrm.RedVisible = False
        Myfrm.ShowDialog()
        Myfrm.Dispose()

        If Not procesoCancelado Then
            ' An empty name writes nothing and only shows a message.
            If nombreSeg.Length > 0 Then
                Dim NuevoID As Integer = 0
                Try
                    Cursor.Current = Cursors.WaitCursor
                    'Insertamos la nueva segmentación en la tabla de segmentaciones
                    SQL = ""
                    ' visibleRed becomes 0 or 1 through Convert.ToInt32, so True gives
                    ' convert(bit, 1). The batch ends with Select @@IDENTITY to return the new
                    ' ID_SEG.
                    SQL = "Insert into Segmentaciones (EMPRESA,CARPETA,NOMBRE,CREATE_USER,CREATE_DATE,VISIBLE) "
                    SQL = SQL & "values ('" & UserInfo.Empresa & "','" & Replace(nombreCarpeta, "'", "''") & "','" & Replace(nombreSeg, "'", "''") & "','" & Replace(UserInfo.IdUser, "'", "''") & "',getdate(),convert(bit, " & Convert.ToInt32(visibleRed) & ")) "

                    'Recuperamos el nuevo ID_SEG
                    SQL = SQL & "Select @@IDENTITY "

                    Ds = WebDs.MyReader(SQL, True, "<webds-password>", "Table", UserInfo.DataBase)

                    If Ds.Tables.Count > 0 Then
                        If Ds.Tables(0).Rows.Count > 0 Then
                            ' NuevoID is set before the second batch, so the Catch below can
                            ' remove rows written under it.
                            NuevoID = CInt(Ds.Tables(0).Rows(0).Item(0))

                            'Insertamos los elementos de la segmentación
                            SQL = "Insert into Seg_Segmentaciones (ID_SEG,SEG,N,NOMBRE) "
                            SQL = SQL & "Select " & NuevoID.ToString & ",SEG,N,NOMBRE "
                            SQL = SQL & "from seg where IDUNICO = '" & UserInfo.IdUnico & "' and ID_SEG = " & UserInfo.idSeg & " "

                            SQL = SQL & "Insert into Subseg_Segmentaciones (ID_SEG,SEG,SUBSEG,N,NOMBRE) "
                            SQL = SQL & "Select " & NuevoID.ToString & ",SEG,SUBSEG,N,NOMBRE "
                            SQL = SQL & "from subseg where IDUNICO = '" & UserInfo.IdUnico & "' and ID_SEG = " & UserInfo.idSeg & " "

                            SQL = SQL & "Insert into Seg_Id_Segmentaciones (ID_SEG,PRICARID,MERCADO,SEG,SUBSEG) "
                            SQL = SQL & "Select " & NuevoID.ToString & ",PRICARID,MERCADO,SEG,SUBSEG "
                            SQL = SQL & "from seg_id where IDUNICO = '" & UserInfo.IdUnico & "' and ID_SEG = " & UserInfo.idSeg & " "

                            Dim Fecha = Now()

                            'Insertamos en segmentaciones_mantenimiento la fecha de última descarga
                            SQL = SQL & "Delete Segmentaciones_Mantenimiento where ID_USER = '" & UserInfo.IdUnico & "' "
                            SQL = SQL & "Insert into Segmentaciones_Mantenimiento (ID_USER,ID_SEG,FECHA_DESCARGA,ULTIMA_MOD) "
                            SQL = SQL & "values ('" & UserInfo.IdUnico & "', " & NuevoID.ToString & ", getdate(), null) "

                            'Insertamos dentro del usuario la segmentación creada
                            If visibleRed Then
                                SQL = SQL & "Insert into Segmentaciones_Usuarios(ID_USER,ID_SEG,USED) "
                                SQL = SQL & "SELECT product + '-' + bbdd + '-' + iduser + '-' + passuser," & NuevoID.ToString & ",0 "
                                SQL = SQL & "FROM administracionONline.dbo.NewPermisos "
                                SQL = SQL & "where Empresa = '" & UserInfo.Empresa & "' "
                            Else
                                SQL = SQL & "Insert into Segmentaciones_Usuarios(ID_USER,ID_SEG,USED) "
                                SQL = SQL & "values ('" & UserInfo.IdUnico & "', " & NuevoID.ToString & ", 0) "
                            End If

                            If SQL.Length > 0 Then WebDs.MyReader(SQL, False, "<webds-password>", "Table", UserInfo.DataBase)

                            ' Only the name is shown here, without the folder that
                            ' CargarSegmentacion prefixes.
                            Me.lblNombreEmpresa.Text = nombreSeg

                            Me.lblFechaDescarga.Visible = True
                            Me.lblDatoFechaDesc.Visible = True
                            Me.lblDatoFechaDesc.Text = Fecha.ToShortDateString & " " & Fecha.ToShortTimeString

                            Me.lblLastMod.Visible = False
                            Me.lblDatoLastMod.Visible = False

                            Funciones.MostrarInfo("Simmix", "Segmentación creada corretamente.", Me)
                            Cursor.Current = Cursors.Default
                        End If
                    End If

                Catch ex As Exception
                    ' Cleanup runs only when the header insert returned an ID. It deletes from the
                    ' child tables first and Segmentaciones last. Errors during cleanup are
                    ' swallowed, so the original error message is still shown.
                    If NuevoID > 0 Then
                        Try
                            SQL = "Delete Seg_Segmentaciones where ID_SEG = " & NuevoID.ToString & " "
                            SQL = SQL & "Delete Subseg_Segmentaciones where ID_SEG = " & NuevoID.ToString & " "
                            SQL = SQL & "Delete Seg_Id_Segmentaciones where ID_SEG = " & NuevoID.ToString & " "
                            SQL = SQL & "Delete Segmentaciones_Usuarios where ID_SEG = " & NuevoID.ToString & " "
                            SQL = SQL & "Delete Segmentaciones_Mantenimiento where ID_SEG = " & NuevoID.ToString & " "
                            SQL = SQL & "Delete Segmentaciones where ID_SEG = " & NuevoID.ToString & " "
                            WebDs.MyReader(SQL, False, "<webds-password>", "Table", UserInfo.DataBase)
                        Catch
                        End Try
                    End If
                    MsgBox("Error creando la segmentación: " & ex.Message, MsgBoxStyle.OkOnly, "Simmix")
                End Try
                Cursor.Current = Cursors.Default
            Else
                MsgBox("El nombre de la segmentación no puede estar vacío", MsgBoxStyle.Information, "Simmix")
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

End Class
End Namespace
