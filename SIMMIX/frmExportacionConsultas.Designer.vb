<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportacionConsultas
    Inherits DevExpress.XtraEditors.XtraForm

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportacionConsultas))
        Me.Image48 = New System.Windows.Forms.ImageList(Me.components)
        Me.GrpCarpeta = New DevExpress.XtraEditors.GroupControl()
        Me.ChListCarpetas = New DevExpress.XtraEditors.ListBoxControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BtnCubeExcel = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemRadioGroup1 = New DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup()
        Me.chkSinExportar = New DevExpress.XtraEditors.CheckEdit()
        Me.RadioGroup1 = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.RadioGroup2 = New DevExpress.XtraEditors.RadioGroup()
        Me.GrpConsultas = New DevExpress.XtraEditors.GroupControl()
        Me.GdConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl11 = New DevExpress.XtraEditors.GroupControl()
        Me.lblRuta = New DevExpress.XtraEditors.LabelControl()
        Me.chkSoloValores = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.GrpCarpeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpCarpeta.SuspendLayout()
        CType(Me.ChListCarpetas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemRadioGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSinExportar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.RadioGroup2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpConsultas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpConsultas.SuspendLayout()
        CType(Me.GdConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl11.SuspendLayout()
        CType(Me.chkSoloValores.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Image48
        '
        Me.Image48.ImageStream = CType(resources.GetObject("Image48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Image48.TransparentColor = System.Drawing.Color.Transparent
        Me.Image48.Images.SetKeyName(0, "Informe_Cubo_2.png")
        Me.Image48.Images.SetKeyName(1, "Excel-48x48.png")
        '
        'GrpCarpeta
        '
        Me.GrpCarpeta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GrpCarpeta.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GrpCarpeta.AppearanceCaption.Options.UseFont = True
        Me.GrpCarpeta.Controls.Add(Me.ChListCarpetas)
        Me.GrpCarpeta.Location = New System.Drawing.Point(3, 42)
        Me.GrpCarpeta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpCarpeta.Name = "GrpCarpeta"
        Me.GrpCarpeta.Size = New System.Drawing.Size(202, 585)
        Me.GrpCarpeta.TabIndex = 4
        Me.GrpCarpeta.Text = "Carpetas"
        '
        'ChListCarpetas
        '
        Me.ChListCarpetas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChListCarpetas.Location = New System.Drawing.Point(2, 28)
        Me.ChListCarpetas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChListCarpetas.Name = "ChListCarpetas"
        Me.ChListCarpetas.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ChListCarpetas.Size = New System.Drawing.Size(198, 555)
        Me.ChListCarpetas.TabIndex = 0
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BtnCubeExcel})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 4
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemRadioGroup1})
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BtnCubeExcel)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'BtnCubeExcel
        '
        Me.BtnCubeExcel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BtnCubeExcel.Caption = "Generar"
        Me.BtnCubeExcel.Id = 0
        Me.BtnCubeExcel.ImageOptions.ImageIndex = 0
        Me.BtnCubeExcel.Name = "BtnCubeExcel"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1095, 40)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 633)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1095, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 40)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 593)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1095, 40)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 593)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "excel _2.png")
        Me.ImageList1.Images.SetKeyName(1, "table-sheet.png")
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.Appearance.Options.UseTextOptions = True
        Me.RepositoryItemCheckEdit1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Caption = "Check"
        Me.RepositoryItemCheckEdit1.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemRadioGroup1
        '
        Me.RepositoryItemRadioGroup1.Name = "RepositoryItemRadioGroup1"
        '
        'chkSinExportar
        '
        Me.chkSinExportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSinExportar.Location = New System.Drawing.Point(840, 6)
        Me.chkSinExportar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSinExportar.MenuManager = Me.BarManager1
        Me.chkSinExportar.Name = "chkSinExportar"
        Me.chkSinExportar.Properties.Caption = "Informes sin exportar"
        Me.chkSinExportar.Size = New System.Drawing.Size(161, 24)
        Me.chkSinExportar.TabIndex = 9
        '
        'RadioGroup1
        '
        Me.RadioGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioGroup1.Location = New System.Drawing.Point(2, 28)
        Me.RadioGroup1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioGroup1.MenuManager = Me.BarManager1
        Me.RadioGroup1.Name = "RadioGroup1"
        Me.RadioGroup1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup1.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Excel"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "pelravelCube")})
        Me.RadioGroup1.Size = New System.Drawing.Size(146, 35)
        Me.RadioGroup1.TabIndex = 10
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.RadioGroup1)
        Me.GroupControl1.Location = New System.Drawing.Point(209, 42)
        Me.GroupControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(150, 65)
        Me.GroupControl1.TabIndex = 11
        Me.GroupControl1.Text = "Export type"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.RadioGroup2)
        Me.GroupControl2.Location = New System.Drawing.Point(364, 42)
        Me.GroupControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(152, 65)
        Me.GroupControl2.TabIndex = 12
        Me.GroupControl2.Text = "View"
        '
        'RadioGroup2
        '
        Me.RadioGroup2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioGroup2.Location = New System.Drawing.Point(2, 28)
        Me.RadioGroup2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioGroup2.MenuManager = Me.BarManager1
        Me.RadioGroup2.Name = "RadioGroup2"
        Me.RadioGroup2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroup2.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroup2.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Expand"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Collapse")})
        Me.RadioGroup2.Size = New System.Drawing.Size(148, 35)
        Me.RadioGroup2.TabIndex = 10
        '
        'GrpConsultas
        '
        Me.GrpConsultas.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpConsultas.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GrpConsultas.AppearanceCaption.Options.UseFont = True
        Me.GrpConsultas.Controls.Add(Me.GdConsulta)
        Me.GrpConsultas.Location = New System.Drawing.Point(209, 114)
        Me.GrpConsultas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpConsultas.Name = "GrpConsultas"
        Me.GrpConsultas.Size = New System.Drawing.Size(887, 512)
        Me.GrpConsultas.TabIndex = 13
        Me.GrpConsultas.Text = "Consultas"
        '
        'GdConsulta
        '
        Me.GdConsulta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GdConsulta.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GdConsulta.Location = New System.Drawing.Point(2, 28)
        Me.GdConsulta.MainView = Me.GridView1
        Me.GdConsulta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GdConsulta.Name = "GdConsulta"
        Me.GdConsulta.Size = New System.Drawing.Size(883, 482)
        Me.GdConsulta.TabIndex = 42
        Me.GdConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.ViewCaption.BackColor = System.Drawing.Color.Red
        Me.GridView1.Appearance.ViewCaption.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridView1.Appearance.ViewCaption.ForeColor = System.Drawing.Color.Black
        Me.GridView1.Appearance.ViewCaption.Options.UseBackColor = True
        Me.GridView1.Appearance.ViewCaption.Options.UseFont = True
        Me.GridView1.Appearance.ViewCaption.Options.UseForeColor = True
        Me.GridView1.Appearance.ViewCaption.Options.UseTextOptions = True
        Me.GridView1.Appearance.ViewCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.GridView1.DetailHeight = 431
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.GridView1.GridControl = Me.GdConsulta
        Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsCustomization.AllowRowSizing = True
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView1.OptionsSelection.EnableAppearanceHideSelection = False
        Me.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CellSelect
        Me.GridView1.OptionsSelection.UseIndicatorForSelection = False
        Me.GridView1.OptionsView.AllowCellMerge = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'GroupControl5
        '
        Me.GroupControl5.Controls.Add(Me.SimpleButton1)
        Me.GroupControl5.Controls.Add(Me.GroupControl11)
        Me.GroupControl5.Location = New System.Drawing.Point(644, 42)
        Me.GroupControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.Size = New System.Drawing.Size(446, 68)
        Me.GroupControl5.TabIndex = 209
        Me.GroupControl5.Text = "Ruta exportaciónes en cadena"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.Location = New System.Drawing.Point(12, 32)
        Me.SimpleButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(31, 28)
        Me.SimpleButton1.TabIndex = 1
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'GroupControl11
        '
        Me.GroupControl11.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl11.Controls.Add(Me.lblRuta)
        Me.GroupControl11.Location = New System.Drawing.Point(56, 31)
        Me.GroupControl11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupControl11.Name = "GroupControl11"
        Me.GroupControl11.ShowCaption = False
        Me.GroupControl11.Size = New System.Drawing.Size(384, 31)
        Me.GroupControl11.TabIndex = 0
        Me.GroupControl11.Text = "Nombre"
        '
        'lblRuta
        '
        Me.lblRuta.Location = New System.Drawing.Point(6, 7)
        Me.lblRuta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblRuta.Name = "lblRuta"
        Me.lblRuta.Size = New System.Drawing.Size(19, 16)
        Me.lblRuta.TabIndex = 1
        Me.lblRuta.Text = "C:\"
        '
        'chkSoloValores
        '
        Me.chkSoloValores.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSoloValores.Location = New System.Drawing.Point(523, 74)
        Me.chkSoloValores.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSoloValores.MenuManager = Me.BarManager1
        Me.chkSoloValores.Name = "chkSoloValores"
        Me.chkSoloValores.Properties.Caption = "Solo valores"
        Me.chkSoloValores.Size = New System.Drawing.Size(93, 24)
        Me.chkSoloValores.TabIndex = 214
        '
        'frmExportacionConsultas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1095, 633)
        Me.Controls.Add(Me.chkSoloValores)
        Me.Controls.Add(Me.GroupControl5)
        Me.Controls.Add(Me.GrpConsultas)
        Me.Controls.Add(Me.chkSinExportar)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.GrpCarpeta)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmExportacionConsultas.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmExportacionConsultas.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportacionConsultas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Consultas"
        CType(Me.GrpCarpeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpCarpeta.ResumeLayout(False)
        CType(Me.ChListCarpetas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemRadioGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSinExportar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.RadioGroup2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpConsultas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpConsultas.ResumeLayout(False)
        CType(Me.GdConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl11.ResumeLayout(False)
        Me.GroupControl11.PerformLayout()
        CType(Me.chkSoloValores.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Image48 As System.Windows.Forms.ImageList
    Friend WithEvents GrpCarpeta As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ChListCarpetas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BtnCubeExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GrpConsultas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GdConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents chkSinExportar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RadioGroup2 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RadioGroup1 As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemRadioGroup1 As DevExpress.XtraEditors.Repository.RepositoryItemRadioGroup
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl11 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblRuta As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkSoloValores As DevExpress.XtraEditors.CheckEdit
End Class
