<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgrupados
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgrupados))
    Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
    Me.Bar2 = New DevExpress.XtraBars.Bar()
    Me.BtnAgregar = New DevExpress.XtraBars.BarButtonItem()
    Me.BtnEditar = New DevExpress.XtraBars.BarButtonItem()
    Me.BtnBorrar = New DevExpress.XtraBars.BarButtonItem()
    Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
    Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
    Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
    Me.GrpNombre = New DevExpress.XtraEditors.GroupControl()
    Me.LstAgrupados = New DevExpress.XtraEditors.ListBoxControl()
    Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
    Me.txtNombreAgrupado = New DevExpress.XtraEditors.TextEdit()
    Me.Grid1 = New DevExpress.XtraGrid.GridControl()
    Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GrpNombre, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GrpNombre.SuspendLayout()
    CType(Me.LstAgrupados, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupControl1.SuspendLayout()
    CType(Me.txtNombreAgrupado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnAgregar, Me.BtnEditar, Me.BtnBorrar})
    Me.BarManager1.MainMenu = Me.Bar2
    Me.BarManager1.MaxItemId = 3
    '
    'Bar2
    '
    Me.Bar2.BarName = "Main menu"
    Me.Bar2.DockCol = 0
    Me.Bar2.DockRow = 0
    Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
    Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnAgregar), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnEditar), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnBorrar)})
    Me.Bar2.OptionsBar.AllowQuickCustomization = False
    Me.Bar2.OptionsBar.DrawDragBorder = False
    Me.Bar2.OptionsBar.MultiLine = True
    Me.Bar2.OptionsBar.UseWholeRow = True
    Me.Bar2.Text = "Main menu"
    '
    'BtnAgregar
    '
    Me.BtnAgregar.Caption = "Agregar"
    Me.BtnAgregar.Id = 0
    Me.BtnAgregar.ImageIndex = 1
    Me.BtnAgregar.Name = "BtnAgregar"
    '
    'BtnEditar
    '
    Me.BtnEditar.Caption = "Editar"
    Me.BtnEditar.Id = 1
    Me.BtnEditar.ImageIndex = 3
    Me.BtnEditar.Name = "BtnEditar"
    '
    'BtnBorrar
    '
    Me.BtnBorrar.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
    Me.BtnBorrar.Caption = "Borrar"
    Me.BtnBorrar.Id = 2
    Me.BtnBorrar.ImageIndex = 2
    Me.BtnBorrar.Name = "BtnBorrar"
    '
    'barDockControlTop
    '
    Me.barDockControlTop.CausesValidation = False
    Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
    Me.barDockControlTop.Size = New System.Drawing.Size(413, 32)
    '
    'barDockControlBottom
    '
    Me.barDockControlBottom.CausesValidation = False
    Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.barDockControlBottom.Location = New System.Drawing.Point(0, 560)
    Me.barDockControlBottom.Size = New System.Drawing.Size(413, 0)
    '
    'barDockControlLeft
    '
    Me.barDockControlLeft.CausesValidation = False
    Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.barDockControlLeft.Location = New System.Drawing.Point(0, 32)
    Me.barDockControlLeft.Size = New System.Drawing.Size(0, 528)
    '
    'barDockControlRight
    '
    Me.barDockControlRight.CausesValidation = False
    Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.barDockControlRight.Location = New System.Drawing.Point(413, 32)
    Me.barDockControlRight.Size = New System.Drawing.Size(0, 528)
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
    'GrpNombre
    '
    Me.GrpNombre.Controls.Add(Me.LstAgrupados)
    Me.GrpNombre.Location = New System.Drawing.Point(5, 40)
    Me.GrpNombre.Name = "GrpNombre"
    Me.GrpNombre.Size = New System.Drawing.Size(226, 224)
    Me.GrpNombre.TabIndex = 235
    Me.GrpNombre.Text = "BodyType"
    '
    'LstAgrupados
    '
    Me.LstAgrupados.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LstAgrupados.Location = New System.Drawing.Point(2, 21)
    Me.LstAgrupados.Name = "LstAgrupados"
    Me.LstAgrupados.Size = New System.Drawing.Size(222, 201)
    Me.LstAgrupados.TabIndex = 0
    '
    'GroupControl1
    '
    Me.GroupControl1.Controls.Add(Me.txtNombreAgrupado)
    Me.GroupControl1.Location = New System.Drawing.Point(235, 40)
    Me.GroupControl1.Name = "GroupControl1"
    Me.GroupControl1.Size = New System.Drawing.Size(173, 52)
    Me.GroupControl1.TabIndex = 234
    Me.GroupControl1.Text = "Nombre del Agrupado"
    '
    'txtNombreAgrupado
    '
    Me.txtNombreAgrupado.Location = New System.Drawing.Point(5, 24)
    Me.txtNombreAgrupado.Name = "txtNombreAgrupado"
    Me.txtNombreAgrupado.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
    Me.txtNombreAgrupado.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtNombreAgrupado.Properties.Appearance.Options.UseBackColor = True
    Me.txtNombreAgrupado.Properties.Appearance.Options.UseFont = True
    Me.txtNombreAgrupado.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
    Me.txtNombreAgrupado.Size = New System.Drawing.Size(162, 20)
    Me.txtNombreAgrupado.TabIndex = 10
    '
    'Grid1
    '
    Me.Grid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Grid1.Location = New System.Drawing.Point(5, 270)
    Me.Grid1.MainView = Me.GridView2
    Me.Grid1.Name = "Grid1"
    Me.Grid1.Size = New System.Drawing.Size(403, 284)
    Me.Grid1.TabIndex = 233
    Me.Grid1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView2})
    '
    'GridView2
    '
    Me.GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
    Me.GridView2.GridControl = Me.Grid1
    Me.GridView2.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
    Me.GridView2.Name = "GridView2"
    Me.GridView2.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
    Me.GridView2.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
    Me.GridView2.OptionsBehavior.Editable = False
    Me.GridView2.OptionsBehavior.ReadOnly = True
    Me.GridView2.OptionsCustomization.AllowRowSizing = True
    Me.GridView2.OptionsView.ColumnAutoWidth = False
    Me.GridView2.OptionsView.ShowGroupPanel = False
    Me.GridView2.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.[Default]
    '
    'frmAgrupados
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(413, 560)
    Me.Controls.Add(Me.GrpNombre)
    Me.Controls.Add(Me.GroupControl1)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.barDockControlLeft)
    Me.Controls.Add(Me.barDockControlRight)
    Me.Controls.Add(Me.barDockControlBottom)
    Me.Controls.Add(Me.barDockControlTop)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(419, 519)
    Me.Name = "frmAgrupados"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GrpNombre, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GrpNombre.ResumeLayout(False)
    CType(Me.LstAgrupados, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupControl1.ResumeLayout(False)
    CType(Me.txtNombreAgrupado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
  Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
  Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
  Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
  Friend WithEvents BtnAgregar As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents BtnEditar As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents BtnBorrar As DevExpress.XtraBars.BarButtonItem
  Friend WithEvents Image48 As System.Windows.Forms.ImageList
  Friend WithEvents GrpNombre As DevExpress.XtraEditors.GroupControl
  Friend WithEvents LstAgrupados As DevExpress.XtraEditors.ListBoxControl
  Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
  Friend WithEvents txtNombreAgrupado As DevExpress.XtraEditors.TextEdit
  Friend WithEvents Grid1 As DevExpress.XtraGrid.GridControl
  Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView

End Class
