<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_TileMenu
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Control de UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.colDATA = New DevExpress.XtraGrid.Columns.TileViewColumn()
        Me.Grd = New DevExpress.XtraGrid.GridControl()
        Me.TileView = New DevExpress.XtraGrid.Views.Tile.TileView()
        CType(Me.Grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'colDATA
        '
        Me.colDATA.FieldName = "colDATA"
        Me.colDATA.Name = "colDATA"
        Me.colDATA.Visible = True
        Me.colDATA.VisibleIndex = 0
        Me.colDATA.Width = 100
        '
        'Grd
        '
        Me.Grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grd.Location = New System.Drawing.Point(0, 0)
        Me.Grd.LookAndFeel.SkinName = "Metropolis"
        Me.Grd.MainView = Me.TileView
        Me.Grd.Name = "Grd"
        Me.Grd.Size = New System.Drawing.Size(291, 325)
        Me.Grd.TabIndex = 3
        Me.Grd.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.TileView})
        '
        'TileView
        '
        Me.TileView.ActiveFilterEnabled = False
        Me.TileView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colDATA})
        Me.TileView.GridControl = Me.Grd
        Me.TileView.Name = "TileView"
        Me.TileView.OptionsTiles.AllowItemHover = True
        Me.TileView.OptionsTiles.ColumnCount = 3
        Me.TileView.OptionsTiles.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.TileView.OptionsTiles.ItemPadding = New System.Windows.Forms.Padding(0)
        Me.TileView.OptionsTiles.ItemSize = New System.Drawing.Size(200, 20)
        Me.TileView.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TileView.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.TileView.OptionsTiles.RowCount = 3
        Me.TileView.OptionsTiles.ShowGroupText = False
        Me.TileView.OptionsView.AnimationType = DevExpress.XtraGrid.Views.Base.GridAnimationType.AnimateAllContent
        '
        'TileViewItemElement1
        '
        TileViewItemElement1.AnimateTransition = DevExpress.Utils.DefaultBoolean.[True]
        TileViewItemElement1.Appearance.Hovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(198, Byte), Integer))
        TileViewItemElement1.Appearance.Hovered.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        TileViewItemElement1.Appearance.Hovered.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        TileViewItemElement1.Appearance.Hovered.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement1.Appearance.Hovered.Options.UseBackColor = True
        TileViewItemElement1.Appearance.Hovered.Options.UseBorderColor = True
        TileViewItemElement1.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement1.Appearance.Hovered.Options.UseTextOptions = True
        TileViewItemElement1.Appearance.Hovered.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        TileViewItemElement1.Appearance.Hovered.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        TileViewItemElement1.Appearance.Hovered.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        TileViewItemElement1.Appearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        TileViewItemElement1.Appearance.Normal.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        TileViewItemElement1.Appearance.Normal.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(198, Byte), Integer))
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TileViewItemElement1.Appearance.Normal.ForeColor = System.Drawing.Color.White
        TileViewItemElement1.Appearance.Normal.Options.UseBackColor = True
        TileViewItemElement1.Appearance.Normal.Options.UseBorderColor = True
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement1.Appearance.Normal.Options.UseTextOptions = True
        TileViewItemElement1.Appearance.Normal.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        TileViewItemElement1.Appearance.Normal.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        TileViewItemElement1.Appearance.Normal.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        TileViewItemElement1.Column = Me.colDATA
        TileViewItemElement1.Height = 20
        TileViewItemElement1.ImageToTextIndent = 0
        TileViewItemElement1.MaxWidth = 500
        TileViewItemElement1.StretchHorizontal = True
        TileViewItemElement1.StretchVertical = True
        TileViewItemElement1.Text = "colDATA"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement1.TextLocation = New System.Drawing.Point(10, 0)
        TileViewItemElement1.Width = 200
        Me.TileView.TileTemplate.Add(TileViewItemElement1)
        '
        'UC_TileMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Grd)
        Me.Name = "UC_TileMenu"
        Me.Size = New System.Drawing.Size(291, 325)
        CType(Me.Grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Grd As DevExpress.XtraGrid.GridControl
    Friend WithEvents TileView As DevExpress.XtraGrid.Views.Tile.TileView
    Friend WithEvents colDATA As DevExpress.XtraGrid.Columns.TileViewColumn

End Class
