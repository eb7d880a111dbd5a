' Drives the selection panel of frmSeleccion_new: which filter groups each product shows, the
' filling and clearing of the brand, channel and time lists, the network and segmentation popup
' menus, and the concession summary report. Lists are filled from SQL text run through MyReader
' against UserInfo.DataBase, with user values quoted by doubling their single quotes. The shared
' flag cargando marks selections made by code. While it is set, the MouseUp handlers that check it
' skip their work; the code that set it clears it and, where needed, calls the handler once
' itself.
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base.WebDs
Imports SIMMIX.Declaraciones
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports System.Transactions
Imports DevExpress.XtraCharts
Imports System.Drawing
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports DevExpress.XtraEditors.Controls
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Controls

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts from OcultarTodos and then shows only the groups for the user's product, placing and
    ''' relabelling them. The same controls serve two layouts: one for products whose name starts
    ''' with "2wm" and one for all others, with galvaliaVO as a variant of the second.
    ''' </summary>
    Private Sub MostrarControlesPorProducto()
        OcultarTodos()
        Dev_TabEficiencia.PageVisible = False
        ' The efficiency tab is shown when the product name ends in "2012". The "2wm" branch hides
        ' it again, so for those products it stays hidden whatever the suffix.
        If UserInfo.Product.ToString.Substring(UserInfo.Product.ToString.Length - 4, 4) = "2012" Then
            Dev_TabEficiencia.PageVisible = True
        End If
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            ' In this layout Canales takes the first column at x=3, at the full height of 265.
            GrpCanales.Size = New System.Drawing.Size(155, 265)
            GrpCanales.Location = New System.Drawing.Point(3, 8)
            GrpLicencias.Visible = True
            GrpMercado.Visible = True

            GrpSegCC.Visible = True

            With GrpSegmento
                .Visible = True
                .Size = New System.Drawing.Size(128, 265)
            End With

            With GrpSubSegmento
                .Visible = True
                .Location = New System.Drawing.Point(267, 8)
                .Size = New System.Drawing.Size(130, 265)
            End With

            With GrpMarca
                .Visible = True
                .Location = New System.Drawing.Point(399, 8)
            End With

            ' The small groups from here to GrpModelo form one column at x=533, each 23 pixels
            ' high. Each sits 20 pixels below the previous one, from y=8 down to y=208, so each
            ' overlaps the group above by 3 pixels.
            With GrpSerieAño
                .Visible = True
                .Text = "Año Cese"
                .Location = New Point(533, 8)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpSerieMes
                .Visible = True
                .Text = "Mes Cese"
                .Location = New Point(533, 28)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpNPtas
                .Visible = True
                .Text = "Cicl."
                .Location = New Point(533, 48)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpNumCil
                .Visible = True
                .Text = "Cil."
                .Location = New Point(533, 68)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpFuel
                .Visible = True
                .Text = "Fuel"
                .Location = New Point(533, 88)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpCC
                .Visible = True
                .Location = New Point(533, 108)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpCV
                .Visible = True
                .Location = New Point(533, 128)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpEmisiones
                .Visible = True
                .Text = "Emisiones"
                .Location = New Point(533, 148)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpPeso
                .Visible = True
                .Location = New Point(533, 168)
                .Size = New System.Drawing.Size(103, 23)
            End With
            With GrpPrecio
                .Visible = True
                .Location = New Point(533, 188)
                .Size = New System.Drawing.Size(103, 23)
            End With
            GrpPromocion.Visible = False
            With GrpModelo
                .Visible = True
                .Location = New Point(533, 208)
                .Size = New System.Drawing.Size(103, 23)
            End With
            GrpAcabados.Visible = False
            ' BringToFront is called down the column in order, so each group ends up above the one
            ' before it and its top edge covers the bottom of its upper neighbour. GrpPromocion is
            ' hidden but is still reordered.
            GrpSerieAño.BringToFront()
            GrpSerieMes.BringToFront()
            GrpNPtas.BringToFront()
            GrpNumCil.BringToFront()
            GrpFuel.BringToFront()
            GrpCC.BringToFront()
            GrpCV.BringToFront()
            GrpEmisiones.BringToFront()
            GrpPeso.BringToFront()
            GrpPrecio.BringToFront()
            GrpPromocion.BringToFront()
            GrpModelo.BringToFront()
            GrpCanales.Visible = True

            With GrpActividad
                .Visible = True
                .Text = "¿Catalogado?"
                ' Without TipoMatricula and Servicio access, those two groups are hidden just
                ' below and Actividad moves to x=167. With access, Actividad keeps its designer
                ' position.
                If UserInfo.accessTipoMatServicio = False Then
                    .Location = New System.Drawing.Point(167, 8)
                End If
            End With
            GrpTipoMatricula.Visible = UserInfo.accessTipoMatServicio
            GrpServicio.Visible = UserInfo.accessTipoMatServicio

            'Control de acceso a los indices por producto
            Dev_TabEficiencia.PageVisible = False

        Else
            ' Every other product gets the Mercado column first, at x=3, and shows these vehicle
            ' filter groups at their designer positions.
            With GrpMercado
                .Visible = True
                .Location = New Point(3, 8)
                .Size = New System.Drawing.Size(130, 265)
            End With

            GrpSegmento.Visible = True
            GrpSubSegmento.Visible = True
            GrpMarca.Visible = True

            GrpModelo.Visible = True
            GrpModelYear.Visible = True
            GrpBodytype.Visible = True


            GrpNPtas.Visible = True
            GrpTraccion.Visible = True
            GrpFuel.Visible = True
            GrpCC.Visible = True
            GrpNumCil.Visible = True
            GrpCV.Visible = True

            GrpCambio.Visible = True
            GrpPeso.Visible = True
            GrpPrecio.Visible = True
            GrpPromocion.Visible = True

            ' The version caption mentions Acabado only when UserInfo.accesoAcabados is set.
            ' GrpAcabados itself stays hidden either way.
            If UserInfo.accesoAcabados Then
                GrpVersion.Text = "Acabado/Versión"
            Else
                GrpVersion.Text = "Versión"
            End If
            GrpVersion.Visible = True
            GrpNPtas.Text = "Batalla/NºPuert."
            GrpPeso.Text = "Peso / PMA"
            GrpAcabados.Visible = False
            GrpBatalla.Visible = False
            GrpPMA.Visible = False

            ' As in the other layout, later groups are brought to the front, so they are drawn
            ' over earlier ones wherever they overlap.
            GrpModelYear.BringToFront()
            GrpBodytype.BringToFront()
            GrpNPtas.BringToFront()
            GrpTraccion.BringToFront()
            GrpFuel.BringToFront()
            GrpCC.BringToFront()
            GrpCV.BringToFront()
            GrpNumCil.BringToFront()
            GrpCambio.BringToFront()
            GrpPeso.BringToFront()
            GrpPrecio.BringToFront()
            GrpPromocion.BringToFront()
            GrpVersion.BringToFront()

            ' When UserInfo.PuntosVenta is set, grpPtosVenta takes 100 pixels of height and
            ' GrpConcesiones takes 160. Otherwise GrpConcesiones takes the full 265 alone.
            If UserInfo.PuntosVenta Then
                grpPtosVenta.Visible = True
                grpPtosVenta.Size = New System.Drawing.Size(194, 100)
                GrpConcesiones.Size = New System.Drawing.Size(194, 160)
            Else
                grpPtosVenta.Visible = False
                GrpConcesiones.Size = New System.Drawing.Size(194, 265)

            End If
            GrpCanales.Visible = True
            GrpSubCanales.Visible = True


            GrpTipoMatricula.Visible = True
            GrpActividad.Visible = True
            GrpServicio.Visible = True
            ' Exact, case-sensitive comparison. For galvaliaVO, TipoMatricula takes SubCanales' place
            ' with the caption "Edad", and three groups are hidden again.
            If UserInfo.Product = "galvaliaVO" Then
                With GrpCanales
                    .Visible = True
                End With
                With GrpTipoMatricula
                    .Visible = True
                    .Text = "Edad"
                    .Location = GrpSubCanales.Location
                End With
                GrpSubCanales.Visible = False
                GrpActividad.Visible = False
                GrpServicio.Visible = False

                ' The button is made visible only for galvaliaVO. Whether it is enabled is decided
                ' below for every product, by contract type.
                BarBtnIncDiarioNorm.Visibility = BarItemVisibility.Always
            End If
        End If

        'Alerta en la herramienta para usuarios con contrato diario
        If UserInfo.tipoContrato = "Diario" Then
            BarBtnIncDiarioNorm.Enabled = True
        Else
            BarBtnIncDiarioNorm.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Shows the group at the given top and left, then grows it from height 0 back to its current
    ''' height, one pixel per step. The group and the form are repainted at each step, so a
    ''' 265-pixel group takes 265 repaints. The loop test comes after the step, so the group always
    ''' grows at least one pixel.
    ''' </summary>
    Private Sub MostrarGrupo(ByVal MyGb As GroupControl, ByVal MyTop As Integer, ByVal MyLeft As Integer)
        With MyGb
            .Visible = True
            .Location = New Point(MyLeft, MyTop)
            Dim Altura As Long = .Height
            .Height = 0
            Do
                .Height += 1
                .Update()
                Me.Update()
            Loop While .Height < Altura
        End With
    End Sub

    ''' <summary>
    ''' Shrinks the group one pixel per repaint until its height reaches 0. It then hides the group
    ''' and restores the original height, so a later MostrarGrupo grows it back to the same size.
    ''' </summary>
    Private Sub OcultarGrupo(ByVal MyGb As GroupControl)
        With MyGb
            Dim Altura As Long = .Height
            .Visible = True
            Do
                .Height -= 1
                .Update()
                Me.Update()
            Loop While .Height <> 0
            .Visible = False
            .Height = Altura
        End With
    End Sub

    ''' <summary>
    ''' Selects in Dev_LstMarca the favourite brands stored for this user, product and database,
    ''' filling the list first if it is empty. cargando stays set while this runs, so the list
    ''' handlers ignore the selections made here. At the end the MouseUp handler is called once,
    ''' with the original mouse arguments, to act on the final selection.
    ''' </summary>
    Private Sub SeleccionarMarcasFavoritasUsuario(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cargando = True
        ' The lookup also matches on PassUser, so a stored row is found only for the current
        ' password.
        Dim cadena As String = "SELECT marcas FROM administracionOnline.dbo.usrMarcasfavoritasOnline " & _
                                " WHERE IdUser='" + Replace(UserInfo.IdUser, "'", "''") + "' and " & _
                                " PassUser='" + Replace(UserInfo.PassUser, "'", "''") + "' and " & _
                                " Product='" + Replace(UserInfo.Product, "'", "''") + "' and " & _
                                " BbDd='" + Replace(UserInfo.DataBase, "'", "''") + "'"
        Dim da As New DataSet
        da = MyReader(cadena, True, "<DB_PASSWORD>", "Table", UserInfo.DataBase)
        If da.Tables("Table").Rows.Count > 0 Then
            If Dev_LstMarca.Items.Count = 0 Then
                CargarMarcas()
            End If
            da.Tables("Table").Rows(0).Item(0).ToString()

            ' The stored value is split into its brands as ZENVORIO's frmMarcasFavoritas reads what it
            ' saves. Names must match list items exactly; names not in the list are ignored. Exit
            ' For selects only the first matching item.
            Dim marcas As String() = ZENVORIO.frmMarcasFavoritas.SepararMarcas(da.Tables("Table").Rows(0).Item(0).ToString)
            ' This loop only adds selections, so a brand that was already selected stays selected.
            For Each it As String In marcas
                For i = 0 To Dev_LstMarca.Items.Count - 1
                    If Dev_LstMarca.Items(i).ToString = it Then
                        Dev_LstMarca.SetSelected(i, True)
                        Exit For
                    End If
                Next
            Next
        Else
            ' With no stored favourites, the list is reloaded and left with nothing selected.
            CargarMarcas()
        End If
        cargando = False
        Dev_LstMarca_MouseUp(Dev_LstMarca, e)
    End Sub

    ''' <summary>
    ''' Replaces the list items with every distinct brand in datos, sorted by name, and leaves none
    ''' selected.
    ''' </summary>
    Private Sub CargarMarcas()
        Dev_LstMarca.Items.Clear()
        Dim cadena As String = "SELECT distinct MARCA " & _
                    " FROM datos order by marca"
        With Dev_LstMarca
            Dim ds As New DataSet
            ds = MyReader(cadena, True, "<DB_PASSWORD>", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For I = 0 To ds.Tables("Table").Rows.Count - 1
                    .Items.Add(ds.Tables("Table").Rows(I).Item(0).ToString)
                Next
            End If
            Dev_LstMarca.UnSelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Clears the selection of every item in lst; an empty list is left as it is.
    ''' </summary>
    Private Sub DesmarcarLista(ByVal lst As ListBoxControl)
        For i = 0 To lst.ItemCount - 1
            lst.SetSelected(i, False)
        Next
    End Sub

    ''' <summary>
    ''' The KeyUp handlers forward to the MouseUp handler with no mouse arguments, so keyboard and
    ''' mouse changes to a list take the same path.
    ''' </summary>
    Private Sub Dev_LstMesDesde_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMesDesde.KeyUp
        Dev_LstMesDesde_MouseUp(Dev_LstMesDesde, Nothing)
    End Sub
    Private Sub Dev_LstMesDesde_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMesDesde.MouseUp
        If cargando = True Then Exit Sub
        ultimaConsulta = ""
        BtnTiemposAcero()
    End Sub

    Private Sub Dev_LstMesHasta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMesHasta.KeyUp
        Dev_LstMesHasta_MouseUp(Dev_LstMesHasta, Nothing)
    End Sub
    Private Sub Dev_LstMesHasta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMesHasta.MouseUp
        If cargando = True Then Exit Sub
        ultimaConsulta = ""
        BtnTiemposAcero()
    End Sub

    Private Sub Dev_LstRenting_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstRenting.KeyUp
        Dev_LstRenting_MouseUp(Dev_LstRenting, Nothing)
    End Sub
    ''' <summary>
    ''' sender is typed Object, so SelectedIndex and Refresh are late-bound calls on the renting
    ''' list. With nothing selected, the handler returns before touching the channels.
    ''' </summary>
    Private Sub Dev_LstRenting_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstRenting.MouseUp
        If sender.SelectedIndex = -1 Then Exit Sub
        ultimaConsulta = ""
        ' For galvaliaVO the channel list is not reloaded, but its selection is still cleared below.
        If UserInfo.Product <> "galvaliaVO" Then
            ' DoEvents and Refresh let the renting list repaint its new selection before the
            ' channel query runs.
            Application.DoEvents()
            sender.Refresh()
            ComprobarSelectores()

            Dev_LstCanales.Items.Clear()
            ' VarCanales.Var_Renting is inserted unquoted inside IN (...), so it has to hold
            ' ready-made SQL list text. Only Product is escaped here.
            Dim cadena As String = "SELECT distinct canal " & _
                " FROM administracionOnline.dbo.canal_subcanal " & _
                " WHERE renting in (" + VarCanales.Var_Renting + ") and product='" + Replace(UserInfo.Product, "'", "''") + "' order by canal"
            With Dev_LstCanales
                Dim ds As New DataSet
                ds = MyReader(cadena, True, "<DB_PASSWORD>", "Table", UserInfo.DataBase)
                If ds.Tables("Table").Rows.Count > 0 Then
                    For I = 0 To ds.Tables("Table").Rows.Count - 1
                        .Items.Add(ds.Tables("Table").Rows(I).Item(0).ToString)
                    Next
                End If
                Dev_LstCanales.Refresh()
            End With
        End If
        DesmarcarLista(Dev_LstCanales)
    End Sub

    Private Sub GrpRenting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpRenting.Click
        RellenarRenting()
        RellenarCanales()
    End Sub

    Private Sub GrpEficiencia_Click(sender As Object, e As EventArgs) Handles GrpEficiencia.Click
        DeseleccionarCombo(Dev_LstEficiencia)
    End Sub

    ''' <summary>
    ''' Pops up, at the cursor, the networks of the user's Red from Redes_7. Network administrators
    ''' see every network, including those whose VISIBLE is not 1, grouped into one submenu per
    ''' CARPETA. Other users get a flat list of only the visible ones, built by CargarBotones. Every
    ''' button is named "Down_Redes" and carries its ID_RED in Tag. With no rows, only a message is
    ''' shown.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Dim Menu As New PopupMenu
        Menu.Manager = BarManager1
        Menu.MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
        Menu.ShowCaption = False

        Dim strsql As String = ""
        If UserInfo.AdminRed Then
            strsql = "Select * from Redes_7 where EMPRESA = '" + Replace(UserInfo.Red, "'", "''") + "' order by carpeta, nombre "
        Else
            strsql = "Select * from  Redes_7 where EMPRESA = '" + Replace(UserInfo.Red, "'", "''") + "' and VISIBLE = 1 order by carpeta, nombre "
        End If

        Dim da As New DataSet
        da = MyReader(strsql, True, "<DB_PASSWORD>", "Table", UserInfo.DataBase)
        If da.Tables("Table").Rows.Count > 0 Then
            If UserInfo.AdminRed = True Then
                Dim MyCarp As String = ""
                Dim Carp As New DevExpress.XtraBars.BarSubItem
                Menu.ItemLinks.Clear()
                For I = 0 To da.Tables("Table").Rows.Count - 1
                    ' The query orders by carpeta, so the rows of one folder are consecutive. A
                    ' new submenu starts only when the folder changes, so folders A, A, B give two
                    ' submenus.
                    If MyCarp <> da.Tables("Table").Rows(I).Item("CARPETA") Then
                        Carp = CargarSubMenu(Menu, da.Tables("Table").Rows(I).Item("CARPETA"),
                                             da.Tables("Table").Rows(I).Item("CARPETA"), "Carpeta")
                        MyCarp = da.Tables("Table").Rows(I).Item("CARPETA")
                    End If
                    Dim Down_Redes As New BarButtonItem
                    Down_Redes.Tag = da.Tables("Table").Rows(I).Item("ID_RED")
                    Down_Redes.Caption = da.Tables("Table").Rows(I).Item("NOMBRE")
                    Down_Redes.Name = "Down_Redes"
                    Down_Redes.Glyph = My.Resources.Territories
                    Carp.AddItem(Down_Redes)
                Next

                Menu.ShowPopup(Cursor.Position)
            Else
                Menu.ItemLinks.Clear()
                For I = 0 To da.Tables("Table").Rows.Count - 1
                    CargarBotones(Menu, da.Tables("Table").Rows(I).Item("ID_RED"), da.Tables("Table").Rows(I).Item("NOMBRE"), "Down_Redes")
                Next
                Menu.ShowPopup(Cursor.Position)
            End If
        Else
            XtraMessageBox.Show("No hay redes disponibles", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Pops up, at the cursor, the segmentations assigned to the user's IdUnico in
    ''' Segmentaciones_Usuarios, with one submenu per CARPETA.
    ''' </summary>
    Private Sub BarButtonItem2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem2.ItemClick
        Dim Menu As New PopupMenu
        With Menu
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
            .ShowCaption = True
        End With

        ' STR*VISIBLE*STR is a placeholder inside the inner query. Before the text is run, it is
        ' replaced by nothing for AdminSeg users and by a VISIBLE=1 filter for everyone else.
        Dim Select_Segmentaciones As String =
        "SELECT a.* FROM " &
        "(Select ID_SEG,CARPETA,NOMBRE from Segmentaciones STR*VISIBLE*STR) a, " &
        "(SELECT * FROM [dbo].[Segmentaciones_Usuarios] where ID_USER='" & Replace(UserInfo.IdUnico, "'", "''") & "') b " &
        "where a.ID_SEG = b.ID_SEG ORDER BY CARPETA,ID_SEG"

        If UserInfo.AdminSeg = True Then
            Select_Segmentaciones = Select_Segmentaciones.Replace("STR*VISIBLE*STR", "")
        Else
            Select_Segmentaciones = Select_Segmentaciones.Replace("STR*VISIBLE*STR", "where VISIBLE=1")
        End If

        Dim da As New DataSet
        da = MyReader(Select_Segmentaciones, True, "<DB_PASSWORD>", "Table", UserInfo.DataBase)

        Dim MyCarp As String = ""
        Dim Carp As New DevExpress.XtraBars.BarSubItem
        Menu.ItemLinks.Clear()

        ' Rows come ordered by CARPETA and then ID_SEG, so each folder's segmentations are
        ' consecutive and listed by id. Each button is named "Down_Seg" and holds its ID_SEG in
        ' Tag.
        For I = 0 To da.Tables("Table").Rows.Count - 1
            If MyCarp <> da.Tables("Table").Rows(I).Item("CARPETA") Then
                Carp = CargarSubMenu(Menu, da.Tables("Table").Rows(I).Item("CARPETA"),
                                     da.Tables("Table").Rows(I).Item("CARPETA"), "CARPETA")

                ' Only a folder named exactly "* Mantenimiento PELRAVEL" gets the PELRAVEL logo. All
                ' others get the database icon.
                If da.Tables("Table").Rows(I).Item("CARPETA").ToString = "* Mantenimiento PELRAVEL" Then
                    Carp.Glyph = My.Resources.logo_pelravel_transparente
                Else
                    Carp.Glyph = My.Resources.database
                End If


                MyCarp = da.Tables("Table").Rows(I).Item("CARPETA")
            End If
            Dim Down_Seg As New BarButtonItem
            Down_Seg.Glyph = My.Resources.Segmentacion
            Down_Seg.Tag = da.Tables("Table").Rows(I).Item("ID_SEG")
            Down_Seg.Caption = da.Tables("Table").Rows(I).Item("NOMBRE")

            Down_Seg.Name = "Down_Seg"
            Carp.AddItem(Down_Seg)
        Next

        Menu.ShowPopup(Cursor.Position)
    End Sub

    ''' <summary>
    ''' Checks the four time selections, turns them into a date range of whole months, and shows
    ''' ZENVORIO's frmGridResumenConcesiones modally for that range. LimpiarCubo clears the cube
    ''' first, even when validation then stops. Reading frmGridResumenConcesiones through
    ''' FormulariosZENVORIO also copies SIMMIX's UserInfo into ZENVORIO's.
    ''' </summary>
    Private Sub TablaResumen()

        LimpiarCubo()

        If Dev_LstAñoDesde.SelectedItems.Count = 0 Or
           Dev_LstAñoHasta.SelectedItems.Count = 0 Or
           Dev_LstMesDesde.SelectedItems.Count = 0 Or
           Dev_LstMesHasta.SelectedItems.Count = 0 Then
            MsgBox("Falta alguna selección de tiempo", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        End If

        ' Both ends start on the first day of their month. Each selected month item goes through
        ' NumeroDesdeMes to give the month number.
        Dim fInicio As DateTime = New DateTime(Convert.ToInt32(Dev_LstAñoDesde.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)), 1)
        Dim fFin As DateTime = New DateTime(Convert.ToInt32(Dev_LstAñoHasta.SelectedItem.ToString), Convert.ToInt32(NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)), 1)
        Dim p As DateTime

        ' Only a start after the end is refused, so the same month and year at both ends is
        ' allowed.
        If fInicio > fFin Then
            MsgBox("Compruebe que la fecha final es mayor o igual que la fecha inicial", MsgBoxStyle.Critical, "Simmix")
            Exit Sub
        Else
            ' The end moves to the last day of its month. For example, from 1 February 2024, one
            ' month on is 1 March 2024 and one day back is 29 February 2024.
            p = fFin.AddMonths(1)
            fFin = p.AddDays(-1)
        End If

        'Rellenar campos en el formulario de resumen.
        With frmGridResumenConcesiones
            ' desde and hasta go as dd/mm/yyyy, as ZENVORIO's frmInvasiones hands them: the form turns them into yyyymmdd.
            ' For example, 1 March 2023 gives "01/03/2023".
            .desde = Format(fInicio, "dd/MM/yyyy")
            .hasta = Format(fFin, "dd/MM/yyyy")

            .ShowDialog()
        End With

    End Sub

End Class
