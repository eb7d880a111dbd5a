<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTramosComp
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTramosComp))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAddGrupoAgrupado = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDelGrupoAgrupado = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BtSalir = New DevExpress.XtraBars.BarButtonItem()
        Me.BtAgregar = New DevExpress.XtraBars.BarButtonItem()
        Me.BtBorrar = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnBlanco = New DevExpress.XtraBars.BarButtonItem()
        Me.BarMenu = New DevExpress.XtraBars.BarSubItem()
        Me.Btn1 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn2 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn3 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn4 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn5 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn6 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn7 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn8 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn9 = New DevExpress.XtraEditors.SimpleButton()
        Me.grpTramos = New DevExpress.XtraEditors.GroupControl()
        Me.txtHasta = New DevExpress.XtraEditors.TextEdit()
        Me.txtDesde = New DevExpress.XtraEditors.TextEdit()
        Me.lblHasta = New DevExpress.XtraEditors.LabelControl()
        Me.lblDesde = New DevExpress.XtraEditors.LabelControl()
        Me.grdTramos = New DevExpress.XtraGrid.GridControl()
        Me.gvTramos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grpNuevoGrupoAgrupados = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.txtNewGroup = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Btn10 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn11 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn12 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn15 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn16 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn14 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn13 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn17 = New DevExpress.XtraEditors.SimpleButton()
        Me.lblGrupoTramos = New DevExpress.XtraEditors.LabelControl()
        Me.lblGrupoElegido = New DevExpress.XtraEditors.LabelControl()
        Me.Btn19 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn18 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn0 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn20 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn21 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn22 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn23 = New DevExpress.XtraEditors.SimpleButton()
        Me.Btn24 = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTramos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTramos.SuspendLayout()
        CType(Me.txtHasta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTramos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTramos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpNuevoGrupoAgrupados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNuevoGrupoAgrupados.SuspendLayout()
        CType(Me.txtNewGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.Image48
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtAgregar, Me.BtBorrar, Me.BtSalir, Me.BtnBlanco, Me.BarStaticItem1, Me.BarMenu, Me.btnAddGrupoAgrupado, Me.btnDelGrupoAgrupado, Me.BarButtonItem1})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 10
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddGrupoAgrupado), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDelGrupoAgrupado), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BtSalir), New DevExpress.XtraBars.LinkPersistInfo(Me.BtAgregar), New DevExpress.XtraBars.LinkPersistInfo(Me.BtBorrar)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Perfil de grupo de tramos"
        Me.BarButtonItem1.Id = 9
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'btnAddGrupoAgrupado
        '
        Me.btnAddGrupoAgrupado.Caption = "Añadir un nuevo perfil de tramos y agrupados"
        Me.btnAddGrupoAgrupado.Id = 7
        Me.btnAddGrupoAgrupado.ImageOptions.Image = CType(resources.GetObject("btnAddGrupoAgrupado.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAddGrupoAgrupado.ImageOptions.LargeImage = CType(resources.GetObject("btnAddGrupoAgrupado.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnAddGrupoAgrupado.Name = "btnAddGrupoAgrupado"
        '
        'btnDelGrupoAgrupado
        '
        Me.btnDelGrupoAgrupado.Caption = "Borrar perfil de tramos y agrupados"
        Me.btnDelGrupoAgrupado.Id = 8
        Me.btnDelGrupoAgrupado.ImageOptions.Image = CType(resources.GetObject("btnDelGrupoAgrupado.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDelGrupoAgrupado.ImageOptions.LargeImage = CType(resources.GetObject("btnDelGrupoAgrupado.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnDelGrupoAgrupado.Name = "btnDelGrupoAgrupado"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Caption = "                    "
        Me.BarStaticItem1.Id = 5
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'BtSalir
        '
        Me.BtSalir.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtSalir.Caption = "Close"
        Me.BtSalir.Id = 2
        Me.BtSalir.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.BtSalir.ImageOptions.Image = CType(resources.GetObject("BtSalir.ImageOptions.Image"), System.Drawing.Image)
        Me.BtSalir.ImageOptions.ImageIndex = 0
        Me.BtSalir.ImageOptions.LargeImage = CType(resources.GetObject("BtSalir.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BtSalir.Name = "BtSalir"
        '
        'BtAgregar
        '
        Me.BtAgregar.Caption = "Nuevo tramo"
        Me.BtAgregar.Id = 0
        Me.BtAgregar.ImageOptions.Image = CType(resources.GetObject("BtAgregar.ImageOptions.Image"), System.Drawing.Image)
        Me.BtAgregar.ImageOptions.ImageIndex = 1
        Me.BtAgregar.Name = "BtAgregar"
        Me.BtAgregar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BtBorrar
        '
        Me.BtBorrar.Caption = "Borrar tramo"
        Me.BtBorrar.Id = 1
        Me.BtBorrar.ImageOptions.Image = CType(resources.GetObject("BtBorrar.ImageOptions.Image"), System.Drawing.Image)
        Me.BtBorrar.ImageOptions.ImageIndex = 2
        Me.BtBorrar.Name = "BtBorrar"
        Me.BtBorrar.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1017, 50)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 757)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1017, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 50)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 707)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1017, 50)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 707)
        '
        'Image48
        '
        Me.Image48.ImageStream = CType(resources.GetObject("Image48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image48.TransparentColor = System.Drawing.Color.Transparent
        Me.Image48.Images.SetKeyName(0, "Windows-Turn-Off-48x48.png")
        Me.Image48.Images.SetKeyName(1, "table-add-icon.png")
        Me.Image48.Images.SetKeyName(2, "table-delete-icon.png")
        Me.Image48.Images.SetKeyName(3, "table-edit-icon.png")
        '
        'BtnBlanco
        '
        Me.BtnBlanco.Caption = "                                      "
        Me.BtnBlanco.Id = 3
        Me.BtnBlanco.Name = "BtnBlanco"
        '
        'BarMenu
        '
        Me.BarMenu.Caption = "Elegir agrupado"
        Me.BarMenu.Id = 6
        Me.BarMenu.Name = "BarMenu"
        '
        'Btn1
        '
        Me.Btn1.Location = New System.Drawing.Point(14, 137)
        Me.Btn1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn1.Name = "Btn1"
        Me.Btn1.Size = New System.Drawing.Size(127, 28)
        Me.Btn1.TabIndex = 4
        Me.Btn1.Text = "SimpleButton1"
        '
        'Btn2
        '
        Me.Btn2.Location = New System.Drawing.Point(14, 170)
        Me.Btn2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn2.Name = "Btn2"
        Me.Btn2.Size = New System.Drawing.Size(127, 28)
        Me.Btn2.TabIndex = 5
        Me.Btn2.Text = "SimpleButton2"
        '
        'Btn3
        '
        Me.Btn3.Location = New System.Drawing.Point(14, 203)
        Me.Btn3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn3.Name = "Btn3"
        Me.Btn3.Size = New System.Drawing.Size(127, 28)
        Me.Btn3.TabIndex = 6
        Me.Btn3.Text = "SimpleButton3"
        '
        'Btn4
        '
        Me.Btn4.Location = New System.Drawing.Point(14, 469)
        Me.Btn4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn4.Name = "Btn4"
        Me.Btn4.Size = New System.Drawing.Size(127, 28)
        Me.Btn4.TabIndex = 7
        Me.Btn4.Text = "SimpleButton4"
        '
        'Btn5
        '
        Me.Btn5.Location = New System.Drawing.Point(178, 103)
        Me.Btn5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn5.Name = "Btn5"
        Me.Btn5.Size = New System.Drawing.Size(127, 28)
        Me.Btn5.TabIndex = 8
        Me.Btn5.Text = "SimpleButton5"
        '
        'Btn6
        '
        Me.Btn6.Location = New System.Drawing.Point(178, 137)
        Me.Btn6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn6.Name = "Btn6"
        Me.Btn6.Size = New System.Drawing.Size(127, 28)
        Me.Btn6.TabIndex = 9
        Me.Btn6.Text = "SimpleButton6"
        '
        'Btn7
        '
        Me.Btn7.Location = New System.Drawing.Point(178, 170)
        Me.Btn7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn7.Name = "Btn7"
        Me.Btn7.Size = New System.Drawing.Size(127, 28)
        Me.Btn7.TabIndex = 10
        Me.Btn7.Text = "SimpleButton7"
        '
        'Btn8
        '
        Me.Btn8.Location = New System.Drawing.Point(178, 203)
        Me.Btn8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn8.Name = "Btn8"
        Me.Btn8.Size = New System.Drawing.Size(127, 28)
        Me.Btn8.TabIndex = 11
        Me.Btn8.Text = "SimpleButton8"
        '
        'Btn9
        '
        Me.Btn9.Location = New System.Drawing.Point(178, 236)
        Me.Btn9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn9.Name = "Btn9"
        Me.Btn9.Size = New System.Drawing.Size(127, 28)
        Me.Btn9.TabIndex = 12
        Me.Btn9.Text = "SimpleButton9"
        '
        'grpTramos
        '
        Me.grpTramos.Controls.Add(Me.txtHasta)
        Me.grpTramos.Controls.Add(Me.txtDesde)
        Me.grpTramos.Controls.Add(Me.lblHasta)
        Me.grpTramos.Controls.Add(Me.lblDesde)
        Me.grpTramos.Controls.Add(Me.grdTramos)
        Me.grpTramos.Location = New System.Drawing.Point(378, 100)
        Me.grpTramos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpTramos.Name = "grpTramos"
        Me.grpTramos.Size = New System.Drawing.Size(448, 398)
        Me.grpTramos.TabIndex = 13
        Me.grpTramos.Text = "Tramos"
        Me.grpTramos.Visible = False
        '
        'txtHasta
        '
        Me.txtHasta.Location = New System.Drawing.Point(195, 38)
        Me.txtHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHasta.MenuManager = Me.BarManager1
        Me.txtHasta.Name = "txtHasta"
        Me.txtHasta.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtHasta.Properties.Appearance.Options.UseBackColor = True
        Me.txtHasta.Size = New System.Drawing.Size(76, 22)
        Me.txtHasta.TabIndex = 4
        '
        'txtDesde
        '
        Me.txtDesde.Location = New System.Drawing.Point(55, 38)
        Me.txtDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDesde.MenuManager = Me.BarManager1
        Me.txtDesde.Name = "txtDesde"
        Me.txtDesde.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtDesde.Properties.Appearance.Options.UseBackColor = True
        Me.txtDesde.Size = New System.Drawing.Size(76, 22)
        Me.txtDesde.TabIndex = 3
        '
        'lblHasta
        '
        Me.lblHasta.Location = New System.Drawing.Point(148, 43)
        Me.lblHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblHasta.Name = "lblHasta"
        Me.lblHasta.Size = New System.Drawing.Size(37, 16)
        Me.lblHasta.TabIndex = 2
        Me.lblHasta.Text = "Hasta:"
        '
        'lblDesde
        '
        Me.lblDesde.Location = New System.Drawing.Point(8, 43)
        Me.lblDesde.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDesde.Name = "lblDesde"
        Me.lblDesde.Size = New System.Drawing.Size(40, 16)
        Me.lblDesde.TabIndex = 1
        Me.lblDesde.Text = "Desde:"
        '
        'grdTramos
        '
        '
        'grdTramos.EmbeddedNavigator
        '
        Me.grdTramos.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdTramos.Location = New System.Drawing.Point(7, 76)
        Me.grdTramos.MainView = Me.gvTramos
        Me.grdTramos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdTramos.MenuManager = Me.BarManager1
        Me.grdTramos.Name = "grdTramos"
        Me.grdTramos.Size = New System.Drawing.Size(413, 315)
        Me.grdTramos.TabIndex = 0
        Me.grdTramos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTramos})
        '
        'gvTramos
        '
        Me.gvTramos.DetailHeight = 431
        Me.gvTramos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvTramos.GridControl = Me.grdTramos
        Me.gvTramos.Name = "gvTramos"
        Me.gvTramos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvTramos.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvTramos.OptionsCustomization.AllowGroup = False
        Me.gvTramos.OptionsCustomization.AllowRowSizing = True
        Me.gvTramos.OptionsSelection.MultiSelect = True
        Me.gvTramos.OptionsView.ColumnAutoWidth = False
        Me.gvTramos.OptionsView.ShowGroupPanel = False
        '
        'grpNuevoGrupoAgrupados
        '
        Me.grpNuevoGrupoAgrupados.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.grpNuevoGrupoAgrupados.Controls.Add(Me.SimpleButton2)
        Me.grpNuevoGrupoAgrupados.Controls.Add(Me.SimpleButton1)
        Me.grpNuevoGrupoAgrupados.Controls.Add(Me.txtNewGroup)
        Me.grpNuevoGrupoAgrupados.Controls.Add(Me.LabelControl2)
        Me.grpNuevoGrupoAgrupados.Location = New System.Drawing.Point(386, 57)
        Me.grpNuevoGrupoAgrupados.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpNuevoGrupoAgrupados.MaximumSize = New System.Drawing.Size(306, 123)
        Me.grpNuevoGrupoAgrupados.MinimumSize = New System.Drawing.Size(306, 123)
        Me.grpNuevoGrupoAgrupados.Name = "grpNuevoGrupoAgrupados"
        Me.grpNuevoGrupoAgrupados.Size = New System.Drawing.Size(306, 123)
        Me.grpNuevoGrupoAgrupados.TabIndex = 14
        Me.grpNuevoGrupoAgrupados.Text = "Nuevo perfil de tramos y agrupados"
        Me.grpNuevoGrupoAgrupados.Visible = False
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(21, 81)
        Me.SimpleButton2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(68, 28)
        Me.SimpleButton2.TabIndex = 9
        Me.SimpleButton2.Text = "Salir"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(216, 81)
        Me.SimpleButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(68, 28)
        Me.SimpleButton1.TabIndex = 8
        Me.SimpleButton1.Text = "Añadir"
        '
        'txtNewGroup
        '
        Me.txtNewGroup.Location = New System.Drawing.Point(61, 38)
        Me.txtNewGroup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNewGroup.MenuManager = Me.BarManager1
        Me.txtNewGroup.Name = "txtNewGroup"
        Me.txtNewGroup.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtNewGroup.Properties.Appearance.Options.UseBackColor = True
        Me.txtNewGroup.Size = New System.Drawing.Size(223, 22)
        Me.txtNewGroup.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(8, 43)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(50, 16)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Nombre:"
        '
        'Btn10
        '
        Me.Btn10.Location = New System.Drawing.Point(178, 539)
        Me.Btn10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn10.Name = "Btn10"
        Me.Btn10.Size = New System.Drawing.Size(127, 28)
        Me.Btn10.TabIndex = 18
        Me.Btn10.Text = "SimpleButton10"
        '
        'Btn11
        '
        Me.Btn11.Location = New System.Drawing.Point(14, 303)
        Me.Btn11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn11.Name = "Btn11"
        Me.Btn11.Size = New System.Drawing.Size(127, 28)
        Me.Btn11.TabIndex = 23
        Me.Btn11.Text = "SimpleButton11"
        '
        'btn12
        '
        Me.btn12.Location = New System.Drawing.Point(14, 270)
        Me.btn12.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn12.Name = "btn12"
        Me.btn12.Size = New System.Drawing.Size(127, 28)
        Me.btn12.TabIndex = 28
        Me.btn12.Text = "SimpleButton12"
        '
        'btn15
        '
        Me.btn15.Location = New System.Drawing.Point(14, 402)
        Me.btn15.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn15.Name = "btn15"
        Me.btn15.Size = New System.Drawing.Size(127, 28)
        Me.btn15.TabIndex = 36
        Me.btn15.Text = "SimpleButton12"
        '
        'btn16
        '
        Me.btn16.Location = New System.Drawing.Point(14, 436)
        Me.btn16.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn16.Name = "btn16"
        Me.btn16.Size = New System.Drawing.Size(127, 28)
        Me.btn16.TabIndex = 35
        Me.btn16.Text = "SimpleButton11"
        '
        'btn14
        '
        Me.btn14.Location = New System.Drawing.Point(14, 369)
        Me.btn14.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn14.Name = "btn14"
        Me.btn14.Size = New System.Drawing.Size(127, 28)
        Me.btn14.TabIndex = 34
        Me.btn14.Text = "SimpleButton3"
        '
        'btn13
        '
        Me.btn13.Location = New System.Drawing.Point(14, 336)
        Me.btn13.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn13.Name = "btn13"
        Me.btn13.Size = New System.Drawing.Size(127, 28)
        Me.btn13.TabIndex = 33
        Me.btn13.Text = "SimpleButton4"
        '
        'btn17
        '
        Me.btn17.Location = New System.Drawing.Point(14, 236)
        Me.btn17.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btn17.Name = "btn17"
        Me.btn17.Size = New System.Drawing.Size(127, 28)
        Me.btn17.TabIndex = 41
        Me.btn17.Text = "SimpleButton17"
        '
        'lblGrupoTramos
        '
        Me.lblGrupoTramos.Location = New System.Drawing.Point(14, 64)
        Me.lblGrupoTramos.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblGrupoTramos.Name = "lblGrupoTramos"
        Me.lblGrupoTramos.Size = New System.Drawing.Size(38, 16)
        Me.lblGrupoTramos.TabIndex = 46
        Me.lblGrupoTramos.Text = "Perfil: "
        '
        'lblGrupoElegido
        '
        Me.lblGrupoElegido.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGrupoElegido.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblGrupoElegido.Appearance.Options.UseFont = True
        Me.lblGrupoElegido.Appearance.Options.UseForeColor = True
        Me.lblGrupoElegido.Location = New System.Drawing.Point(57, 64)
        Me.lblGrupoElegido.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblGrupoElegido.Name = "lblGrupoElegido"
        Me.lblGrupoElegido.Size = New System.Drawing.Size(43, 17)
        Me.lblGrupoElegido.TabIndex = 47
        Me.lblGrupoElegido.Text = "Grupo"
        '
        'Btn19
        '
        Me.Btn19.Location = New System.Drawing.Point(178, 336)
        Me.Btn19.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn19.Name = "Btn19"
        Me.Btn19.Size = New System.Drawing.Size(127, 28)
        Me.Btn19.TabIndex = 53
        Me.Btn19.Text = "SimpleButton19"
        '
        'Btn18
        '
        Me.Btn18.Location = New System.Drawing.Point(178, 303)
        Me.Btn18.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn18.Name = "Btn18"
        Me.Btn18.Size = New System.Drawing.Size(127, 28)
        Me.Btn18.TabIndex = 52
        Me.Btn18.Text = "SimpleButton18"
        '
        'Btn0
        '
        Me.Btn0.Location = New System.Drawing.Point(14, 103)
        Me.Btn0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn0.Name = "Btn0"
        Me.Btn0.Size = New System.Drawing.Size(127, 28)
        Me.Btn0.TabIndex = 58
        Me.Btn0.Text = "SimpleButton0"
        '
        'Btn20
        '
        Me.Btn20.Location = New System.Drawing.Point(178, 369)
        Me.Btn20.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn20.Name = "Btn20"
        Me.Btn20.Size = New System.Drawing.Size(127, 28)
        Me.Btn20.TabIndex = 63
        Me.Btn20.Text = "SimpleButton20"
        '
        'Btn21
        '
        Me.Btn21.Location = New System.Drawing.Point(178, 402)
        Me.Btn21.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn21.Name = "Btn21"
        Me.Btn21.Size = New System.Drawing.Size(127, 28)
        Me.Btn21.TabIndex = 64
        Me.Btn21.Text = "SimpleButton21"
        '
        'Btn22
        '
        Me.Btn22.Location = New System.Drawing.Point(178, 436)
        Me.Btn22.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn22.Name = "Btn22"
        Me.Btn22.Size = New System.Drawing.Size(127, 28)
        Me.Btn22.TabIndex = 65
        Me.Btn22.Text = "SimpleButton22"
        '
        'Btn23
        '
        Me.Btn23.Location = New System.Drawing.Point(178, 469)
        Me.Btn23.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn23.Name = "Btn23"
        Me.Btn23.Size = New System.Drawing.Size(127, 28)
        Me.Btn23.TabIndex = 70
        Me.Btn23.Text = "SimpleButton23"
        '
        'Btn24
        '
        Me.Btn24.Location = New System.Drawing.Point(178, 270)
        Me.Btn24.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Btn24.Name = "Btn24"
        Me.Btn24.Size = New System.Drawing.Size(127, 28)
        Me.Btn24.TabIndex = 75
        Me.Btn24.Text = "SimpleButton24"
        '
        'frmTramosComp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1017, 757)
        Me.ControlBox = False
        Me.Controls.Add(Me.Btn24)
        Me.Controls.Add(Me.Btn23)
        Me.Controls.Add(Me.Btn22)
        Me.Controls.Add(Me.Btn21)
        Me.Controls.Add(Me.Btn20)
        Me.Controls.Add(Me.Btn0)
        Me.Controls.Add(Me.grpNuevoGrupoAgrupados)
        Me.Controls.Add(Me.Btn19)
        Me.Controls.Add(Me.Btn18)
        Me.Controls.Add(Me.lblGrupoElegido)
        Me.Controls.Add(Me.lblGrupoTramos)
        Me.Controls.Add(Me.btn17)
        Me.Controls.Add(Me.btn15)
        Me.Controls.Add(Me.btn16)
        Me.Controls.Add(Me.btn14)
        Me.Controls.Add(Me.btn13)
        Me.Controls.Add(Me.btn12)
        Me.Controls.Add(Me.Btn11)
        Me.Controls.Add(Me.Btn10)
        Me.Controls.Add(Me.grpTramos)
        Me.Controls.Add(Me.Btn9)
        Me.Controls.Add(Me.Btn8)
        Me.Controls.Add(Me.Btn7)
        Me.Controls.Add(Me.Btn6)
        Me.Controls.Add(Me.Btn5)
        Me.Controls.Add(Me.Btn4)
        Me.Controls.Add(Me.Btn3)
        Me.Controls.Add(Me.Btn2)
        Me.Controls.Add(Me.Btn1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.ShowIcon = False
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmTramosComp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tramos"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTramos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTramos.ResumeLayout(False)
        Me.grpTramos.PerformLayout()
        CType(Me.txtHasta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTramos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTramos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpNuevoGrupoAgrupados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNuevoGrupoAgrupados.ResumeLayout(False)
        Me.grpNuevoGrupoAgrupados.PerformLayout()
        CType(Me.txtNewGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BtAgregar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtBorrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtSalir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grpTramos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Btn9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdTramos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvTramos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtHasta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDesde As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblHasta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesde As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Image48 As System.Windows.Forms.ImageList
    Friend WithEvents Btn10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnBlanco As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Btn11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn15 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn16 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnAddGrupoAgrupado As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDelGrupoAgrupado As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grpNuevoGrupoAgrupados As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtNewGroup As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn17 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblGrupoTramos As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGrupoElegido As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Btn19 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn18 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn0 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn22 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn21 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn20 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn23 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Btn24 As DevExpress.XtraEditors.SimpleButton
End Class
