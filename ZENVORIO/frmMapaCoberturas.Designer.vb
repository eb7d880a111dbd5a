<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapaCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapaCoberturas))
        Dim DockingContainer1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer()
        Me.DocumentGroup2 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup(Me.components)
        Me.Document1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document(Me.components)
        Me.MapControl1 = New DevExpress.XtraMap.MapControl()
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.TileNavPin = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnPrintMapa = New DevExpress.XtraBars.Navigation.NavButton()
        Me.DocumentGroup1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup(Me.components)
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPanel1 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.MapCtrl = New DevExpress.XtraMap.MapControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DockPushPin = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.UC_PushPin1 = New ZENVORIO.UC_PushPin()
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        CType(Me.DocumentGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MapControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel1.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPushPin.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DocumentGroup2
        '
        Me.DocumentGroup2.Items.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document() {Me.Document1})
        '
        'Document1
        '
        Me.Document1.Caption = "Mapa Coberturas"
        Me.Document1.ControlName = "DockPanel1"
        Me.Document1.FloatLocation = New System.Drawing.Point(613, 528)
        Me.Document1.FloatSize = New System.Drawing.Size(200, 200)
        Me.Document1.Properties.AllowClose = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document1.Properties.AllowFloat = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document1.Properties.AllowFloatOnDoubleClick = DevExpress.Utils.DefaultBoolean.[True]
        '
        'MapControl1
        '
        Me.MapControl1.Location = New System.Drawing.Point(0, 0)
        Me.MapControl1.Name = "MapControl1"
        Me.MapControl1.Size = New System.Drawing.Size(400, 200)
        Me.MapControl1.TabIndex = 0
        '
        'TileNavPane1
        '
        Me.TileNavPane1.Buttons.Add(Me.TileNavPin)
        Me.TileNavPane1.Buttons.Add(Me.btnPrintMapa)
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 0)
        Me.TileNavPane1.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavPane1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(960, 40)
        Me.TileNavPane1.TabIndex = 4
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'TileNavPin
        '
        Me.TileNavPin.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.TileNavPin.Caption = Nothing
        Me.TileNavPin.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavPin.ImageOptions.Image = My.Resources.Resources.ic_pin_drop_black_24dp
        Me.TileNavPin.Name = "TileNavPin"
        '
        'btnPrintMapa
        '
        Me.btnPrintMapa.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnPrintMapa.Caption = Nothing
        Me.btnPrintMapa.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnPrintMapa.ImageOptions.Image = My.Resources.Resources.ic_print_black_24dp
        Me.btnPrintMapa.Name = "btnPrintMapa"
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel1, Me.DockPushPin})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'DockPanel1
        '
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float
        Me.DockPanel1.DockedAsTabbedDocument = True
        Me.DockPanel1.FloatLocation = New System.Drawing.Point(613, 528)
        Me.DockPanel1.ID = New System.Guid("99a081ca-7c2d-405c-8f64-a0e16463907b")
        Me.DockPanel1.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel1.SavedIndex = 0
        Me.DockPanel1.SavedMdiDocument = True
        Me.DockPanel1.Size = New System.Drawing.Size(621, 630)
        Me.DockPanel1.Text = "Mapa Coberturas"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.MapCtrl)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(621, 630)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'MapCtrl
        '
        Me.MapCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapCtrl.ImageList = Me.ImageCollection1
        Me.MapCtrl.Location = New System.Drawing.Point(0, 0)
        Me.MapCtrl.Name = "MapCtrl"
        Me.MapCtrl.NavigationPanelOptions.Visible = False
        Me.MapCtrl.Size = New System.Drawing.Size(621, 630)
        Me.MapCtrl.TabIndex = 0
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(40, 40)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Logo_Abarth.png")
        Me.ImageCollection1.Images.SetKeyName(1, "Logo_Alfa Romeo.png")
        Me.ImageCollection1.Images.SetKeyName(2, "Logo_Aston Martin.png")
        Me.ImageCollection1.Images.SetKeyName(3, "Logo_Valvivia.png")
        Me.ImageCollection1.Images.SetKeyName(4, "Logo_Bentley.png")
        Me.ImageCollection1.Images.SetKeyName(5, "Logo_BMW.png")
        Me.ImageCollection1.Images.SetKeyName(6, "Logo_BYD.png")
        Me.ImageCollection1.Images.SetKeyName(7, "Logo_Cadillac.png")
        Me.ImageCollection1.Images.SetKeyName(8, "Logo_Chevrolet.png")
        Me.ImageCollection1.Images.SetKeyName(9, "Logo_Chrysler.png")
        Me.ImageCollection1.Images.SetKeyName(10, "Logo_Citroën.png")
        Me.ImageCollection1.Images.SetKeyName(11, "Logo_Dacia.png")
        Me.ImageCollection1.Images.SetKeyName(12, "Logo_DAF.png")
        Me.ImageCollection1.Images.SetKeyName(13, "Logo_Daihatsu.png")
        Me.ImageCollection1.Images.SetKeyName(14, "Logo_Dodge.png")
        Me.ImageCollection1.Images.SetKeyName(15, "Logo_Ferrari.png")
        Me.ImageCollection1.Images.SetKeyName(16, "Logo_Fiat.png")
        Me.ImageCollection1.Images.SetKeyName(17, "Logo_Ford.png")
        Me.ImageCollection1.Images.SetKeyName(18, "Logo_Harley.png")
        Me.ImageCollection1.Images.SetKeyName(19, "Logo_Honda.png")
        Me.ImageCollection1.Images.SetKeyName(20, "Logo_Hummer.png")
        Me.ImageCollection1.Images.SetKeyName(21, "Logo_Hyundai.png")
        Me.ImageCollection1.Images.SetKeyName(22, "Logo_Infiniti.png")
        Me.ImageCollection1.Images.SetKeyName(23, "Logo_Isuzu.png")
        Me.ImageCollection1.Images.SetKeyName(24, "Logo_Iveco.png")
        Me.ImageCollection1.Images.SetKeyName(25, "Logo_Jaguar.png")
        Me.ImageCollection1.Images.SetKeyName(26, "Logo_Jeep.png")
        Me.ImageCollection1.Images.SetKeyName(27, "Logo_Kawasaki.jpg")
        Me.ImageCollection1.Images.SetKeyName(28, "Logo_Kia MotorsOLD.png")
        Me.ImageCollection1.Images.SetKeyName(29, "Logo_KTM.jpg")
        Me.ImageCollection1.Images.SetKeyName(30, "Logo_kymco.png")
        Me.ImageCollection1.Images.SetKeyName(31, "Logo_Lada.png")
        Me.ImageCollection1.Images.SetKeyName(32, "Logo_Lamborghini.png")
        Me.ImageCollection1.Images.SetKeyName(33, "Logo_Lancia.png")
        Me.ImageCollection1.Images.SetKeyName(34, "Logo_Land Rover.png")
        Me.ImageCollection1.Images.SetKeyName(35, "Logo_Lexus.png")
        Me.ImageCollection1.Images.SetKeyName(36, "Logo_LCV.png")
        Me.ImageCollection1.Images.SetKeyName(37, "Logo_Lotus.png")
        Me.ImageCollection1.Images.SetKeyName(38, "Logo_Mahindra.png")
        Me.ImageCollection1.Images.SetKeyName(39, "Logo_Maserati.png")
        Me.ImageCollection1.Images.SetKeyName(40, "Logo_Maybach.png")
        Me.ImageCollection1.Images.SetKeyName(41, "Logo_Mazda.png")
        Me.ImageCollection1.Images.SetKeyName(42, "Logo_McLaren.png")
        Me.ImageCollection1.Images.SetKeyName(43, "Logo_Mercedes.png")
        Me.ImageCollection1.Images.SetKeyName(44, "Logo_MG.png")
        Me.ImageCollection1.Images.SetKeyName(45, "Logo_Mini.png")
        Me.ImageCollection1.Images.SetKeyName(46, "Logo_Mitsubishi.png")
        Me.ImageCollection1.Images.SetKeyName(47, "Logo_Nissan.png")
        Me.ImageCollection1.Images.SetKeyName(48, "Logo_Oldsmobil.png")
        Me.ImageCollection1.Images.SetKeyName(49, "Logo_Opel.png")
        Me.ImageCollection1.Images.SetKeyName(50, "Logo_Peugeot.png")
        Me.ImageCollection1.Images.SetKeyName(51, "Logo_Piaggio.png")
        Me.ImageCollection1.Images.SetKeyName(52, "Logo_Pontiac.png")
        Me.ImageCollection1.Images.SetKeyName(53, "Logo_Porsche.png")
        Me.ImageCollection1.Images.SetKeyName(54, "Logo_Renault.png")
        Me.ImageCollection1.Images.SetKeyName(55, "Logo_Rolls-Royce.png")
        Me.ImageCollection1.Images.SetKeyName(56, "Logo_Rover.png")
        Me.ImageCollection1.Images.SetKeyName(57, "Logo_Saab.png")
        Me.ImageCollection1.Images.SetKeyName(58, "Logo_Seat.png")
        Me.ImageCollection1.Images.SetKeyName(59, "Logo_Skoda.png")
        Me.ImageCollection1.Images.SetKeyName(60, "Logo_Smart.png")
        Me.ImageCollection1.Images.SetKeyName(61, "Logo_SsangYong.png")
        Me.ImageCollection1.Images.SetKeyName(62, "Logo_Subaru.png")
        Me.ImageCollection1.Images.SetKeyName(63, "Logo_Suzuki.png")
        Me.ImageCollection1.Images.SetKeyName(64, "Logo_Tata.png")
        Me.ImageCollection1.Images.SetKeyName(65, "Logo_Tesla.png")
        Me.ImageCollection1.Images.SetKeyName(66, "Logo_Toyota.png")
        Me.ImageCollection1.Images.SetKeyName(67, "Logo_Triumph.png")
        Me.ImageCollection1.Images.SetKeyName(68, "Logo_Volkswagen.png")
        Me.ImageCollection1.Images.SetKeyName(69, "Logo_Volvo.png")
        Me.ImageCollection1.Images.SetKeyName(70, "Logo_Westfield.png")
        Me.ImageCollection1.Images.SetKeyName(71, "Logo_Yamaha.png")
        Me.ImageCollection1.Images.SetKeyName(72, "PushPinAzul.png")
        Me.ImageCollection1.Images.SetKeyName(73, "Logo_Kia Motors.png")
        '
        'DockPushPin
        '
        Me.DockPushPin.Controls.Add(Me.DockPanel2_Container)
        Me.DockPushPin.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPushPin.ID = New System.Guid("835d2a1d-f77e-4a89-b963-60296a25619b")
        Me.DockPushPin.Location = New System.Drawing.Point(0, 40)
        Me.DockPushPin.Name = "DockPushPin"
        Me.DockPushPin.OriginalSize = New System.Drawing.Size(333, 200)
        Me.DockPushPin.Size = New System.Drawing.Size(333, 659)
        Me.DockPushPin.Text = "PushPin"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.UC_PushPin1)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(3, 26)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(326, 630)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'UC_PushPin1
        '
        Me.UC_PushPin1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UC_PushPin1.Location = New System.Drawing.Point(0, 0)
        Me.UC_PushPin1.Name = "UC_PushPin1"
        Me.UC_PushPin1.Size = New System.Drawing.Size(326, 630)
        Me.UC_PushPin1.TabIndex = 0
        '
        'DocumentManager1
        '
        Me.DocumentManager1.ContainerControl = Me
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'TabbedView1
        '
        Me.TabbedView1.DocumentGroups.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup() {Me.DocumentGroup2})
        Me.TabbedView1.Documents.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseDocument() {Me.Document1})
        DockingContainer1.Element = Me.DocumentGroup2
        Me.TabbedView1.RootContainer.Nodes.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer() {DockingContainer1})
        '
        'frmMapaCoberturas
        '
        Me.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(960, 699)
        Me.Controls.Add(Me.DockPushPin)
        Me.Controls.Add(Me.TileNavPane1)
        Me.Name = "frmMapaCoberturas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mapa Coberturas"
        CType(Me.DocumentGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MapControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel1.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPushPin.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstModelos As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents MapControl1 As DevExpress.XtraMap.MapControl
    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents DocumentGroup1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPanel1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents MapCtrl As DevExpress.XtraMap.MapControl
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents Document1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document
    Friend WithEvents DockPushPin As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents UC_PushPin1 As ZENVORIO.UC_PushPin
    Friend WithEvents TileNavPin As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnPrintMapa As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents DocumentGroup2 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection

End Class
