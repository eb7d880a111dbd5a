<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PivotGrid_UserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.TileNavGrid = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.btnContraer = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnExpandir = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnQuitarOrden = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnFilters = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnTopN = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnCatOptions = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.btnRotar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnOrdenAbajo = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnOrdenDerecha = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnImprimir = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.btnGuardar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.PanelGrid = New DevExpress.XtraEditors.PanelControl()
        CType(Me.TileNavGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TileNavGrid
        '
        Me.TileNavGrid.ButtonPadding = New System.Windows.Forms.Padding(12)
        Me.TileNavGrid.Buttons.Add(Me.btnContraer)
        Me.TileNavGrid.Buttons.Add(Me.btnExpandir)
        Me.TileNavGrid.Buttons.Add(Me.btnQuitarOrden)
        Me.TileNavGrid.Buttons.Add(Me.btnFilters)
        Me.TileNavGrid.Buttons.Add(Me.btnTopN)
        Me.TileNavGrid.Buttons.Add(Me.btnCatOptions)
        Me.TileNavGrid.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavGrid.DefaultCategory.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavGrid.DefaultCategory.OwnerCollection = Nothing
        Me.TileNavGrid.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavGrid.DefaultCategory.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        Me.TileNavGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavGrid.Location = New System.Drawing.Point(0, 0)
        Me.TileNavGrid.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavGrid.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavGrid.Name = "TileNavGrid"
        Me.TileNavGrid.OptionsPrimaryDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavGrid.OptionsSecondaryDropDown.BackColor = System.Drawing.Color.Empty
        Me.TileNavGrid.Size = New System.Drawing.Size(603, 34)
        Me.TileNavGrid.TabIndex = 0
        Me.TileNavGrid.Text = "TileNavPane1"
        '
        'btnContraer
        '
        Me.btnContraer.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnContraer.Caption = ""
        Me.btnContraer.Glyph = My.Resources.Resources.ic_contract_black_24dp
        Me.btnContraer.Name = "btnContraer"
        '
        'btnExpandir
        '
        Me.btnExpandir.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnExpandir.Caption = ""
        Me.btnExpandir.Glyph = My.Resources.Resources.ic_expand_black_24dp
        Me.btnExpandir.Name = "btnExpandir"
        '
        'btnQuitarOrden
        '
        Me.btnQuitarOrden.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnQuitarOrden.Caption = ""
        Me.btnQuitarOrden.Glyph = My.Resources.Resources.ic_desorder_black_24dp
        Me.btnQuitarOrden.Name = "btnQuitarOrden"
        '
        'btnFilters
        '
        Me.btnFilters.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnFilters.Caption = ""
        Me.btnFilters.Glyph = My.Resources.Resources.ic_no_filter_black_24dp
        Me.btnFilters.Name = "btnFilters"
        '
        'btnTopN
        '
        Me.btnTopN.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.btnTopN.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnTopN.Caption = ""
        Me.btnTopN.Glyph = My.Resources.Resources.ic_vertical_align_top_black_24dp
        Me.btnTopN.Name = "btnTopN"
        Me.btnTopN.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnTopN.OwnerCollection = Nothing
        Me.btnTopN.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.btnTopN.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        '
        'btnCatOptions
        '
        Me.btnCatOptions.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnCatOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnCatOptions.Caption = ""
        Me.btnCatOptions.Glyph = My.Resources.Resources.ic_view_quilt_black_24dp
        '
        'btnRotar
        '
        Me.btnRotar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnRotar.Caption = "TileNavItem1"
        Me.btnRotar.Name = "btnRotar"
        Me.btnRotar.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnRotar.OwnerCollection = Me.btnCatOptions.Items
        Me.btnRotar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnRotar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement1.Image = My.Resources.Resources.ic_swap_black_24dp
        TileItemElement1.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileItemElement1.Text = ""
        Me.btnRotar.Tile.Elements.Add(TileItemElement1)
        Me.btnRotar.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Medium
        Me.btnRotar.Tile.Name = "TileBarItem1"
        Me.btnCatOptions.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.btnRotar, Me.btnOrdenAbajo, Me.btnOrdenDerecha, Me.btnImprimir, Me.btnGuardar})
        Me.btnCatOptions.Name = "btnCatOptions"
        Me.btnCatOptions.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnCatOptions.OwnerCollection = Nothing
        Me.btnCatOptions.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.btnCatOptions.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.[Default]
        '
        'btnOrdenAbajo
        '
        Me.btnOrdenAbajo.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnOrdenAbajo.Caption = "TileNavItem2"
        Me.btnOrdenAbajo.Name = "btnOrdenAbajo"
        Me.btnOrdenAbajo.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnOrdenAbajo.OwnerCollection = Me.btnCatOptions.Items
        Me.btnOrdenAbajo.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnOrdenAbajo.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement2.Image = My.Resources.Resources.ic_document__vertical_black_24dp
        TileItemElement2.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileItemElement2.Text = " "
        Me.btnOrdenAbajo.Tile.Elements.Add(TileItemElement2)
        Me.btnOrdenAbajo.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Medium
        Me.btnOrdenAbajo.Tile.Name = "TileBarItem2"
        '
        'btnOrdenDerecha
        '
        Me.btnOrdenDerecha.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnOrdenDerecha.Caption = "btnOrdenDerecha"
        Me.btnOrdenDerecha.Name = "btnOrdenDerecha"
        Me.btnOrdenDerecha.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnOrdenDerecha.OwnerCollection = Me.btnCatOptions.Items
        Me.btnOrdenDerecha.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnOrdenDerecha.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement3.Image = My.Resources.Resources.ic_document__horizontal_black_24dp
        TileItemElement3.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileItemElement3.Text = ""
        Me.btnOrdenDerecha.Tile.Elements.Add(TileItemElement3)
        Me.btnOrdenDerecha.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Medium
        Me.btnOrdenDerecha.Tile.Name = "TileBarItem3"
        '
        'btnImprimir
        '
        Me.btnImprimir.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnImprimir.Caption = "TileNavItem4"
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnImprimir.OwnerCollection = Me.btnCatOptions.Items
        Me.btnImprimir.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnImprimir.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement4.Image = My.Resources.Resources.ic_local_printshop_black_24dp
        TileItemElement4.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileItemElement4.Text = ""
        Me.btnImprimir.Tile.Elements.Add(TileItemElement4)
        Me.btnImprimir.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Medium
        Me.btnImprimir.Tile.Name = "TileBarItem4"
        '
        'btnGuardar
        '
        Me.btnGuardar.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnGuardar.Caption = "TileNavItem5"
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.OptionsDropDown.BackColor = System.Drawing.Color.Empty
        Me.btnGuardar.OwnerCollection = Me.btnCatOptions.Items
        Me.btnGuardar.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnGuardar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement5.Image = My.Resources.Resources.ic_save_black_24dp
        TileItemElement5.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileItemElement5.Text = ""
        Me.btnGuardar.Tile.Elements.Add(TileItemElement5)
        Me.btnGuardar.Tile.ItemSize = DevExpress.XtraBars.Navigation.TileBarItemSize.Medium
        Me.btnGuardar.Tile.Name = "TileBarItem5"
        '
        'PanelGrid
        '
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 34)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Size = New System.Drawing.Size(603, 414)
        Me.PanelGrid.TabIndex = 1
        '
        'PivotGrid_UserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelGrid)
        Me.Controls.Add(Me.TileNavGrid)
        Me.Name = "PivotGrid_UserControl"
        Me.Size = New System.Drawing.Size(603, 448)
        CType(Me.TileNavGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TileNavGrid As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents btnContraer As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnExpandir As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents PanelGrid As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnQuitarOrden As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnFilters As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnTopN As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnCatOptions As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnOrdenAbajo As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnOrdenDerecha As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnImprimir As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnGuardar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnRotar As DevExpress.XtraBars.Navigation.TileNavItem
End Class
