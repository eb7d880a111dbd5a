Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Navigation
Imports System.Windows.Forms
''' <summary>
''' Panel that lets the user choose the data type for the map. It reports the type through
''' TipoDatoMapaChanged and the clicked tile text through ValorDatoMapaChanged.
''' </summary>
Public Class UC_SelectorDatosMapa
#Region " EVENTS "

    ''' <summary>
    ''' Handlers get the string the property now holds, so they don't need to read ValorDatoMapa
    ''' back.
    ''' </summary>
    Public Event ValorDatoMapaChanged(ByVal valor As String)
    Public Event TipoDatoMapaChanged()

#End Region

#Region " Properties "

    Private _ValorDatoMapa As String = String.Empty
    Private _TipoDatoMapa As String = String.Empty
    ''' <summary>
    ''' One cached table per page kind. Nothing means the matching Tabla* getter runs its query on
    ''' next access, and RecargarTablas refills all five at once.
    ''' </summary>
    Private _tablaMercados As DataTable
    Private _tablaMarcas As DataTable
    Private _tablaSegmentos As DataTable
    Private _tablaSubSegmentos As DataTable
    Private _tablaTodo As DataTable
    Private d_RecuperarDatos As RecuperarDatos_DAO

    ''' <summary>
    ''' Only this class assigns the type, in the per-caption branches of the two tile-building
    ''' methods.
    ''' </summary>
    Public Property TipoDatoMapa() As String
        Get
            Return _TipoDatoMapa
        End Get
        Private Set(ByVal value As String)
            _TipoDatoMapa = value
            ' Raised on every set, even when the value is the same.
            RaiseEvent TipoDatoMapaChanged()
        End Set
    End Property

    ''' <summary>
    ''' Only TileView_Click, Inicializar and OcultarPaneTodo assign the value.
    ''' </summary>
    Public Property ValorDatoMapa() As String
        Get
            Return _ValorDatoMapa
        End Get
        Private Set(ByVal value As String)
            Me._ValorDatoMapa = value
            ' Raised on every set, including the String.Empty set by Inicializar and
            ' OcultarPaneTodo.
            RaiseEvent ValorDatoMapaChanged(Me._ValorDatoMapa)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Must be called before page changes load tiles, because the SelectedPageChanged handler is
    ''' attached here and not in the designer. Clearing the tables makes the next Tabla* access
    ''' query again.
    ''' </summary>
    Public Sub Inicializar()

        ' All five caches are dropped together, so no page keeps rows from an earlier load once
        ' this runs.
        _tablaMercados = Nothing
        _tablaMarcas = Nothing
        _tablaSegmentos = Nothing
        _tablaSubSegmentos = Nothing
        _tablaTodo = Nothing

        Me.ValorDatoMapa = String.Empty

        ' AddHandler adds a new subscription on each call, so calling Inicializar twice makes
        ' every page change run the handler twice.
        AddHandler NavPane.SelectedPageChanged, AddressOf NavPane_SelectedPageChanged
    End Sub

    Public Sub RecargarTablas()

        Dim paginaSeleccionada As NavigationPage
        ' The page is read before the queries run, so the rebuild targets the page that was
        ' selected when the reload began.
        paginaSeleccionada = NavPane.SelectedPage

        _tablaMercados = DAO.getMercados_Seg(UserInfo.idSeg)
        _tablaMarcas = DAO.getMarcas_Datos()
        _tablaSegmentos = DAO.getSegmentos_Seg(UserInfo.idSeg)
        _tablaSubSegmentos = DAO.getSubSegmentos_Seg(UserInfo.idSeg)
        _tablaTodo = DAO.getTodo(UserInfo.IdUnico)

        NavPane.AllowTransitionAnimation = DevExpress.Utils.DefaultBoolean.False

        ' With no selected page, or a page without a caption, the caches are still refreshed but
        ' no tiles are rebuilt.
        If paginaSeleccionada IsNot Nothing AndAlso Not String.IsNullOrEmpty(paginaSeleccionada.Caption) Then
            If paginaSeleccionada.Controls.Count > 0 Then
                ' Each rebuild removes the previous control before adding one, so a page holds at
                ' most one tile menu.
                paginaSeleccionada.Controls.RemoveAt(0)
            End If

            Dim tileMenu As New UC_TileMenu
            tileMenu.Dock = DockStyle.Fill
            ' Each new tile menu is wired to TileView_Click, so a click on any rebuilt page
            ' updates ValorDatoMapa.
            AddHandler tileMenu.TileView.Click, AddressOf TileView_Click

            With tileMenu.TileView
                .OptionsTiles.RowCount = 0
                .OptionsTiles.IndentBetweenItems = 5
                .OptionsTiles.ShowGroupText = False
                .OptionsTiles.Orientation = Orientation.Vertical
            End With

            paginaSeleccionada.Controls.Add(tileMenu)

            ' The menu is first filled from TablaTodo in one column of 130 by 20 tiles. The Select
            ' below then reloads it from the table that matches the caption.
            tileMenu.TileView.OptionsTiles.ItemSize = New Drawing.Size(130, 20)
            tileMenu.TileView.TileTemplate(0).Width = 130
            tileMenu.TileView.TileTemplate(0).Height = 20
            tileMenu.cargaTileMenu(TablaTodo, "Column1")
            tileMenu.TileView.OptionsTiles.ColumnCount = 1

            If Not paginaSeleccionada Is Nothing Then
                If Not String.IsNullOrEmpty(paginaSeleccionada.Caption) Then
                    If paginaSeleccionada.Controls.Count > 0 Then
                        ' Reloads each UC_TileMenu found on the page, which is the one just added.
                        For Each control As Object In paginaSeleccionada.Controls
                            If TypeOf (control) Is UC_TileMenu Then
                                ' The caption is trimmed and upper-cased, so " Mercado " matches
                                ' MERCADO. Any other caption keeps the TablaTodo tiles and leaves
                                ' TipoDatoMapa unchanged.
                                Select Case paginaSeleccionada.Caption.Trim.ToUpper
                                    Case "MERCADO"
                                        ' The first argument is the height and the second is the
                                        ' width. The parent becomes 236 tall and 285 wide, the
                                        ' same size the page-change handler uses for MERCADO.
                                        AjustarParent(236, 285)
                                        CType(control, UC_TileMenu).cargaTileMenu(Me.TablaMercados, "MERCADO")
                                        Me.TipoDatoMapa = "MERCADO"
                                    Case "SEGMENTO"
                                        AjustarParent(470, 560)
                                        CType(control, UC_TileMenu).cargaTileMenu(Me.TablaSegmentos, "SEGMENTO")
                                        Me.TipoDatoMapa = "SEGMENTO"
                                    Case "SUBSEGMENTO"
                                        AjustarParent(470, 560)
                                        CType(control, UC_TileMenu).cargaTileMenu(Me.TablaSubSegmentos, "SUBSEGMENTO")
                                        Me.TipoDatoMapa = "SUBSEGMENTO"
                                    Case "MARCA"
                                        AjustarParent(470, 560)
                                        CType(control, UC_TileMenu).cargaTileMenu(Me.TablaMarcas, "MARCA")
                                        Me.TipoDatoMapa = "MARCA"
                                    Case "SELECCIONAR TODO"
                                        AjustarParent(200, 200)
                                        CType(control, UC_TileMenu).cargaTileMenu(Me.TablaTodo, "Column1")
                                        Me.TipoDatoMapa = "TODO"
                                End Select
                                ' Runs for every tile menu found, including one whose caption
                                ' matched no case.
                                CType(control, UC_TileMenu).Refresh()
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub

#Region " Private "

    ''' <summary>
    ''' Sizes the container this panel sits in, not the panel itself. With no parent the call does
    ''' nothing.
    ''' </summary>
    Private Sub AjustarParent(ByVal alto As Integer, ByVal ancho As Integer)
        If Parent IsNot Nothing Then
            Parent.Height = alto
            Parent.Width = ancho
        End If
    End Sub

    ''' <summary>
    ''' One DAO instance is created on first use and shared by all loads.
    ''' </summary>
    Private ReadOnly Property DAO() As RecuperarDatos_DAO
        Get
            If d_RecuperarDatos Is Nothing Then
                d_RecuperarDatos = New RecuperarDatos_DAO
            End If
            Return d_RecuperarDatos
        End Get
    End Property

    ''' <summary>
    ''' Loads with UserInfo.IdUnico only when nothing is cached; RecargarTablas fills the cache with
    ''' the _Seg queries instead.
    ''' </summary>
    Private ReadOnly Property TablaMercados() As DataTable
        Get
            ' Lazy load: the query runs only when the cache is Nothing, so repeated access returns
            ' the same table until Inicializar clears it or RecargarTablas replaces it.
            If _tablaMercados Is Nothing Then
                _tablaMercados = DAO.getMercados(UserInfo.IdUnico)
            End If
            Return _tablaMercados
        End Get
    End Property

    Private ReadOnly Property TablaMarcas() As DataTable
        Get
            If _tablaMarcas Is Nothing Then
                _tablaMarcas = DAO.getMarcas(UserInfo.IdUnico)
            End If
            Return _tablaMarcas
        End Get
    End Property

    ''' <summary>
    ''' Lazy like the other getters, querying getSegmentos with UserInfo.IdUnico when nothing is
    ''' cached.
    ''' </summary>
    Private ReadOnly Property TablaSegmentos()
        Get
            If _tablaSegmentos Is Nothing Then
                _tablaSegmentos = DAO.getSegmentos(UserInfo.IdUnico)
            End If
            Return _tablaSegmentos
        End Get
    End Property

    Private ReadOnly Property TablaSubSegmentos() As DataTable
        Get
            If _tablaSubSegmentos Is Nothing Then
                _tablaSubSegmentos = DAO.getSubSegmentos(UserInfo.IdUnico)
            End If
            Return _tablaSubSegmentos
        End Get
    End Property

    Private ReadOnly Property TablaTodo() As DataTable
        Get
            If _tablaTodo Is Nothing Then
                _tablaTodo = DAO.getTodo(UserInfo.IdUnico)
            End If
            Return _tablaTodo
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh tile menu each time a page is selected, so the tiles always reflect the
    ''' current cache. The container size, tile size and column count are chosen per caption.
    ''' </summary>
    Private Sub NavPane_SelectedPageChanged(sender As Object, e As DevExpress.XtraBars.Navigation.SelectedPageChangedEventArgs)
        ' From the first page change on, pages switch without the Dissolve transition set in the
        ' designer. Nothing in this class turns it back on.
        NavPane.AllowTransitionAnimation = DevExpress.Utils.DefaultBoolean.False

        Dim paginaSeleccionada As NavigationPage
        paginaSeleccionada = e.Page
        If paginaSeleccionada IsNot Nothing AndAlso Not String.IsNullOrEmpty(paginaSeleccionada.Caption) Then
            If paginaSeleccionada.Controls.Count > 0 Then
                ' A reference is kept so the old menu can be disposed after removal. Removing a
                ' control from a collection doesn't release it.
                Dim anterior As Control = paginaSeleccionada.Controls(0)
                paginaSeleccionada.Controls.RemoveAt(0)
                anterior.Dispose()
            End If

            Dim tileMenu As New UC_TileMenu
            tileMenu.Dock = DockStyle.Fill
            AddHandler tileMenu.TileView.Click, AddressOf TileView_Click

            With tileMenu.TileView
                .OptionsTiles.RowCount = 0
                .OptionsTiles.IndentBetweenItems = 5
                .OptionsTiles.ShowGroupText = False
                .OptionsTiles.Orientation = Orientation.Vertical
            End With

            ' The menu is added to the page before it is sized and loaded, matching the order in
            ' RecargarTablas.
            paginaSeleccionada.Controls.Add(tileMenu)
            ' Pending messages are processed here, so other UI events can run before the tiles are
            ' sized and loaded.
            Application.DoEvents()

            ' Same caption matching as RecargarTablas. A page with another caption gets an empty
            ' tile menu, and TipoDatoMapa keeps its previous value.
            Select Case paginaSeleccionada.Caption.Trim.ToUpper
                Case "MERCADO"
                    If Parent IsNot Nothing Then
                        Parent.Height = 236
                        Parent.Width = 285
                    End If
                    ' ItemSize and the first tile template are given the same 130 by 20 size, so
                    ' each tile matches the size the view lays out.
                    tileMenu.TileView.OptionsTiles.ItemSize = New Drawing.Size(130, 20)
                    tileMenu.TileView.TileTemplate(0).Width = 130
                    tileMenu.TileView.TileTemplate(0).Height = 20
                    tileMenu.cargaTileMenu(Me.TablaMercados, "MERCADO")
                    tileMenu.TileView.OptionsTiles.ColumnCount = 1
                    Me.TipoDatoMapa = "MERCADO"

                Case "SEGMENTO"
                    If Parent IsNot Nothing Then
                        Parent.Height = 470
                        Parent.Width = 560
                    End If
                    ' Segments use wider 200-pixel tiles in two columns. With the 5-pixel indent
                    ' that is 405 pixels of tiles inside the 560-wide container set above.
                    tileMenu.TileView.OptionsTiles.ItemSize = New Drawing.Size(200, 20)
                    tileMenu.TileView.TileTemplate(0).Width = 200
                    tileMenu.TileView.TileTemplate(0).Height = 20
                    tileMenu.cargaTileMenu(Me.TablaSegmentos, "SEG")
                    tileMenu.TileView.OptionsTiles.ColumnCount = 2
                    Me.TipoDatoMapa = "SEGMENTO"

                Case "SUBSEGMENTO"
                    If Parent IsNot Nothing Then
                        Parent.Height = 470
                        Parent.Width = 560
                    End If
                    ' Subsegments use the same layout as segments: 470 by 560 container, 200 by 20
                    ' tiles, two columns.
                    tileMenu.TileView.OptionsTiles.ItemSize = New Drawing.Size(200, 20)
                    tileMenu.TileView.TileTemplate(0).Width = 200
                    tileMenu.TileView.TileTemplate(0).Height = 20
                    tileMenu.cargaTileMenu(Me.TablaSubSegmentos, "SUBSEG")
                    tileMenu.TileView.OptionsTiles.ColumnCount = 2
                    Me.TipoDatoMapa = "SUBSEGMENTO"
                Case "MARCA"
                    If Parent IsNot Nothing Then
                        Parent.Height = 470
                        Parent.Width = 560
                    End If
                    ' Brands share the 470 by 560 container with segments but keep the narrower
                    ' 130-pixel tiles.
                    tileMenu.TileView.OptionsTiles.ItemSize = New Drawing.Size(130, 20)
                    tileMenu.TileView.TileTemplate(0).Width = 130
                    tileMenu.TileView.TileTemplate(0).Height = 20
                    tileMenu.cargaTileMenu(Me.TablaMarcas, "MARCA")
                    tileMenu.TileView.OptionsTiles.ColumnCount = 0
                    Me.TipoDatoMapa = "MARCA"
                Case "SELECCIONAR TODO"
                    If Parent IsNot Nothing Then
                        Parent.Height = 200
                        Parent.Width = 200
                    End If
                    tileMenu.TileView.OptionsTiles.ItemSize = New Drawing.Size(130, 20)
                    tileMenu.TileView.TileTemplate(0).Width = 130
                    tileMenu.TileView.TileTemplate(0).Height = 20
                    tileMenu.cargaTileMenu(Me.TablaTodo, "Column1")
                    tileMenu.TileView.OptionsTiles.ColumnCount = 1
                    Me.TipoDatoMapa = "TODO"
            End Select
        End If
    End Sub

    Private Sub TileView_Click(sender As Object, e As System.EventArgs)
        ' The sender is the TileView of whichever page's menu was clicked, so one handler serves
        ' every page.
        Dim tileView As DevExpress.XtraGrid.Views.Tile.TileView = CType(sender, DevExpress.XtraGrid.Views.Tile.TileView)
        Dim hitInfo As DevExpress.XtraGrid.Views.Tile.ViewInfo.TileViewHitInfo
        ' Assumes Click carries MouseEventArgs, because the hit test needs the mouse location.
        Dim arg As MouseEventArgs = TryCast(e, MouseEventArgs)
        hitInfo = tileView.CalcHitInfo(arg.Location)

        ' Clicks outside a tile leave ValorDatoMapa unchanged.
        If hitInfo.InItem Then
            ' The stored value is the tile's display text, which handlers receive through
            ' ValorDatoMapaChanged.
            ValorDatoMapa = CType(hitInfo.Item, DevExpress.XtraEditors.TileItem).Text
        End If
    End Sub

#End Region

    Public Sub MostrarPaneTodo()
        MostrarOcultarPaneTodo(True)
    End Sub

    Public Sub OcultarPaneTodo()
        MostrarOcultarPaneTodo(False)
        ' Requires a selected page; SelectedPage is read without a Nothing check.
        If NavPane.SelectedPage.Caption.Trim.ToUpper = "SELECCIONAR TODO" Then
            ' The move happens after hiding, so the pane doesn't stay on a page that is no longer
            ' shown.
            NavPane.SelectedPage = NavPane.Pages(0)
            ValorDatoMapa = String.Empty
        End If
    End Sub

    Private Sub MostrarOcultarPaneTodo(esVisible As Boolean)
        ' Caption matching is trimmed and case-insensitive, as in the tile-building code. Exit For
        ' stops at the first match, so only one page with that caption is shown or hidden.
        For Each page As NavigationPageBase In NavPane.Pages
            If page.Caption.Trim.ToUpper = "SELECCIONAR TODO" Then
                page.PageVisible = esVisible
                ' The pane is repainted right away so the page list shows the new visibility.
                NavPane.Refresh()
                Exit For
            End If
        Next
    End Sub

End Class
