Partial Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SplashScreenManager1 As DevExpress.XtraSplashScreen.SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, Nothing, True, True)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPass_new))
        Dim TileItemElement9 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement10 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement11 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement12 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame1 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement13 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame2 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement14 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement15 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement16 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement17 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement18 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement19 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement20 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame3 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement21 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame4 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement22 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement23 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement24 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement25 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement26 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement27 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement28 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement29 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame5 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement30 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame6 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement31 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement32 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement33 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement34 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement35 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement36 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement37 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement38 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement39 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement40 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement41 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement42 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement43 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement44 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement45 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement46 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement47 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement48 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement49 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement50 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BgW = New System.ComponentModel.BackgroundWorker()
        Me.MyAlert = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.Imagenes32 = New System.Windows.Forms.ImageList(Me.components)
        Me.Pb2 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LblActualizada = New DevExpress.XtraEditors.LabelControl()
        Me.LblNoActualizada = New DevExpress.XtraEditors.LabelControl()
        Me.TileGroup1 = New DevExpress.XtraEditors.TileGroup()
        Me.TileItem1 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem3 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem4 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem5 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem6 = New DevExpress.XtraEditors.TileItem()
        Me.GrpAcceso = New DevExpress.XtraEditors.GroupControl()
        Me.LblOk = New System.Windows.Forms.Label()
        Me.btnAceptar = New DevExpress.XtraEditors.SimpleButton()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtUser = New DevExpress.XtraEditors.TextEdit()
        Me.PBHeader = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.PBBackground = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.SplashScreenManager = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(SIMMIX.WaitForm_SetDescription.WaitForm1), True, True)
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.NavBtnInformes = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavCatRed = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.NavPostVenta = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.PVConsultar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.PVDesarrollo = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.NavVN = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.VNConsultar = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.VNDesarrollo = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.NavBtnRed = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavCatSeg = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.SegConsultar = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.SegMantenimiento = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.NavBtnSegmentacion = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavBtnVisualizador = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavCatMantenimiento = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.TileNavItemRed = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.TileNavItemSegmentacion = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.TileNavItemDesarrolloRed = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.NavBtnOpciones = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavBtnUsuario = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavBtnLogo = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavBtnActivación = New DevExpress.XtraBars.Navigation.NavButton()
        Me.btnRecordarContraseña = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavBtnProxy = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TxtUsuario = New DevExpress.XtraEditors.LabelControl()
        Me.TxtEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.lcRedEleg = New DevExpress.XtraEditors.LabelControl()
        Me.lcSegSinAsig = New DevExpress.XtraEditors.LabelControl()
        Me.lcTipoSeg = New DevExpress.XtraEditors.LabelControl()
        Me.lcTerritorios = New DevExpress.XtraEditors.LabelControl()
        Me.lcRedesDisp = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitSeg = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitRed = New DevExpress.XtraEditors.LabelControl()
        Me.lcTitInf = New DevExpress.XtraEditors.LabelControl()
        Me.lcDatosHasta = New DevExpress.XtraEditors.LabelControl()
        Me.lcBDDSub = New DevExpress.XtraEditors.LabelControl()
        Me.pcDashboard = New DevExpress.XtraEditors.PanelControl()
        Me.sbManualDash = New DevExpress.XtraEditors.SimpleButton()
        Me.sbRefreshDash = New DevExpress.XtraEditors.SimpleButton()
        Me.DashboardViewer1 = New DevExpress.DashboardWin.DashboardViewer(Me.components)
        Me.pcInfo = New DevExpress.XtraEditors.PanelControl()
        Me.labelCopyright = New DevExpress.XtraEditors.LabelControl()
        Me.lblVer = New DevExpress.XtraEditors.LabelControl()
        Me.grpProgress = New System.Windows.Forms.GroupBox()
        Me.Logo = New System.Windows.Forms.PictureBox()
        Me.Timer10 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer20 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer30 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer40 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer50 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Pb2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpAcceso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpAcceso.SuspendLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcDashboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcDashboard.SuspendLayout()
        CType(Me.DashboardViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcInfo.SuspendLayout()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplashScreenManager1
        '
        SplashScreenManager1.ClosingDelay = 500
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.EnableBonusSkins = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "pelravel.ico")
        Me.ImageList1.Images.SetKeyName(1, "attention-48x48.png")
        '
        'BgW
        '
        Me.BgW.WorkerReportsProgress = True
        Me.BgW.WorkerSupportsCancellation = True
        '
        'Imagenes32
        '
        Me.Imagenes32.ImageStream = CType(resources.GetObject("Imagenes32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Imagenes32.TransparentColor = System.Drawing.Color.Transparent
        Me.Imagenes32.Images.SetKeyName(0, "InfoBox-32x32.png")
        '
        'Pb2
        '
        Me.Pb2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pb2.EditValue = "75"
        Me.Pb2.Location = New System.Drawing.Point(1326, 12)
        Me.Pb2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Pb2.Name = "Pb2"
        Me.Pb2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Pb2.Properties.EndColor = System.Drawing.Color.MediumSeaGreen
        Me.Pb2.Properties.PercentView = False
        Me.Pb2.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.Pb2.Properties.StartColor = System.Drawing.Color.IndianRed
        Me.Pb2.Size = New System.Drawing.Size(175, 21)
        Me.Pb2.TabIndex = 94
        Me.Pb2.Visible = False
        '
        'LblActualizada
        '
        Me.LblActualizada.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblActualizada.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblActualizada.Appearance.ForeColor = System.Drawing.Color.ForestGreen
        Me.LblActualizada.Appearance.Image = CType(resources.GetObject("LblActualizada.Appearance.Image"), System.Drawing.Image)
        Me.LblActualizada.Appearance.Options.UseFont = True
        Me.LblActualizada.Appearance.Options.UseForeColor = True
        Me.LblActualizada.Appearance.Options.UseImage = True
        Me.LblActualizada.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LblActualizada.Location = New System.Drawing.Point(20, 898)
        Me.LblActualizada.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LblActualizada.Name = "LblActualizada"
        Me.LblActualizada.Size = New System.Drawing.Size(177, 20)
        Me.LblActualizada.TabIndex = 92
        Me.LblActualizada.Text = "Aplicación Actualizada"
        Me.LblActualizada.Visible = False
        '
        'LblNoActualizada
        '
        Me.LblNoActualizada.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblNoActualizada.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNoActualizada.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.LblNoActualizada.Appearance.Image = CType(resources.GetObject("LblNoActualizada.Appearance.Image"), System.Drawing.Image)
        Me.LblNoActualizada.Appearance.Options.UseFont = True
        Me.LblNoActualizada.Appearance.Options.UseForeColor = True
        Me.LblNoActualizada.Appearance.Options.UseImage = True
        Me.LblNoActualizada.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.LblNoActualizada.Location = New System.Drawing.Point(8, 898)
        Me.LblNoActualizada.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LblNoActualizada.Name = "LblNoActualizada"
        Me.LblNoActualizada.Size = New System.Drawing.Size(203, 20)
        Me.LblNoActualizada.TabIndex = 93
        Me.LblNoActualizada.Text = "Nueva versión disponible"
        Me.LblNoActualizada.Visible = False
        '
        'TileGroup1
        '
        Me.TileGroup1.Items.Add(Me.TileItem1)
        Me.TileGroup1.Items.Add(Me.TileItem3)
        Me.TileGroup1.Items.Add(Me.TileItem4)
        Me.TileGroup1.Items.Add(Me.TileItem5)
        Me.TileGroup1.Items.Add(Me.TileItem6)
        Me.TileGroup1.Name = "TileGroup1"
        Me.TileGroup1.Text = Nothing
        '
        'TileItem1
        '
        Me.TileItem1.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem1.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement9.Text = "<b>INFORMES"
        TileItemElement10.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement11.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement12.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem1.Elements.Add(TileItemElement9)
        Me.TileItem1.Elements.Add(TileItemElement10)
        Me.TileItem1.Elements.Add(TileItemElement11)
        Me.TileItem1.Elements.Add(TileItemElement12)
        Me.TileItem1.FrameAnimationInterval = 2000
        TileItemElement13.Text = "<b>INFORMES"
        TileItemFrame1.Elements.Add(TileItemElement13)
        TileItemElement14.Text = "<b>INFORMES "
        TileItemElement15.Text = "<br><br>Datos hasta:"
        TileItemElement16.Text = ""
        TileItemFrame2.Elements.Add(TileItemElement14)
        TileItemFrame2.Elements.Add(TileItemElement15)
        TileItemFrame2.Elements.Add(TileItemElement16)
        Me.TileItem1.Frames.Add(TileItemFrame1)
        Me.TileItem1.Frames.Add(TileItemFrame2)
        Me.TileItem1.Name = "TileItem1"
        '
        'TileItem3
        '
        Me.TileItem3.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem3.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement17.Text = "<b><COLOR=White>RED</COLOR>"
        TileItemElement18.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement19.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement20.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem3.Elements.Add(TileItemElement17)
        Me.TileItem3.Elements.Add(TileItemElement18)
        Me.TileItem3.Elements.Add(TileItemElement19)
        Me.TileItem3.Elements.Add(TileItemElement20)
        TileItemElement21.Text = "<b><COLOR=White>RED</COLOR>"
        TileItemFrame3.Elements.Add(TileItemElement21)
        TileItemElement22.Text = "<b><COLOR=White>RED</COLOR>"
        TileItemElement23.Text = "<br><br> 5 redes disponibles"
        TileItemElement25.Text = "No hay territorio sin asignar"
        TileItemFrame4.Elements.Add(TileItemElement22)
        TileItemFrame4.Elements.Add(TileItemElement23)
        TileItemFrame4.Elements.Add(TileItemElement24)
        TileItemFrame4.Elements.Add(TileItemElement25)
        Me.TileItem3.Frames.Add(TileItemFrame3)
        Me.TileItem3.Frames.Add(TileItemFrame4)
        Me.TileItem3.Name = "TileItem3"
        '
        'TileItem4
        '
        Me.TileItem4.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem4.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement26.Text = "<b>SEGMENTACION"
        TileItemElement27.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement28.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement29.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem4.Elements.Add(TileItemElement26)
        Me.TileItem4.Elements.Add(TileItemElement27)
        Me.TileItem4.Elements.Add(TileItemElement28)
        Me.TileItem4.Elements.Add(TileItemElement29)
        Me.TileItem4.FrameAnimationInterval = 4000
        TileItemElement30.Text = "<b>SEGMENTACION"
        TileItemFrame5.Elements.Add(TileItemElement30)
        TileItemElement31.Text = "<b>SEGMENTACION"
        TileItemElement32.Text = "<br><br>Segmentación automática"
        TileItemElement34.Text = "No hay versiones pendientes de asignar"
        TileItemFrame6.Elements.Add(TileItemElement31)
        TileItemFrame6.Elements.Add(TileItemElement32)
        TileItemFrame6.Elements.Add(TileItemElement33)
        TileItemFrame6.Elements.Add(TileItemElement34)
        Me.TileItem4.Frames.Add(TileItemFrame5)
        Me.TileItem4.Frames.Add(TileItemFrame6)
        Me.TileItem4.Name = "TileItem4"
        '
        'TileItem5
        '
        Me.TileItem5.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem5.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement35.Text = "<b>VISUALIZADOR"
        TileItemElement36.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement37.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement38.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem5.Elements.Add(TileItemElement35)
        Me.TileItem5.Elements.Add(TileItemElement36)
        Me.TileItem5.Elements.Add(TileItemElement37)
        Me.TileItem5.Elements.Add(TileItemElement38)
        Me.TileItem5.Name = "TileItem5"
        '
        'TileItem6
        '
        Me.TileItem6.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem6.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement39.Text = "<b>OPCIONES"
        Me.TileItem6.Elements.Add(TileItemElement39)
        Me.TileItem6.Name = "TileItem6"
        '
        'GrpAcceso
        '
        Me.GrpAcceso.AppearanceCaption.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpAcceso.AppearanceCaption.Options.UseFont = True
        Me.GrpAcceso.ContentImageAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.GrpAcceso.Controls.Add(Me.LblOk)
        Me.GrpAcceso.Controls.Add(Me.btnAceptar)
        Me.GrpAcceso.Controls.Add(Me.txtPassword)
        Me.GrpAcceso.Controls.Add(Me.txtUser)
        Me.GrpAcceso.Controls.Add(Me.PBHeader)
        Me.GrpAcceso.Controls.Add(Me.lblVersion)
        Me.GrpAcceso.Controls.Add(Me.PBBackground)
        Me.GrpAcceso.Location = New System.Drawing.Point(7, 607)
        Me.GrpAcceso.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GrpAcceso.Name = "GrpAcceso"
        Me.GrpAcceso.Size = New System.Drawing.Size(530, 469)
        Me.GrpAcceso.TabIndex = 84
        '
        'LblOk
        '
        Me.LblOk.AutoSize = True
        Me.LblOk.BackColor = System.Drawing.Color.White
        Me.LblOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(125, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.LblOk.Location = New System.Drawing.Point(380, 241)
        Me.LblOk.Name = "LblOk"
        Me.LblOk.Size = New System.Drawing.Size(29, 17)
        Me.LblOk.TabIndex = 71
        Me.LblOk.Text = "Ok."
        Me.LblOk.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.btnAceptar.ImageOptions.Image = My.Resources.Resources.Entrar
        Me.btnAceptar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(202, 304)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(111, 31)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "SimpleButton1"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(171, 236)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.txtPassword.Properties.Appearance.Options.UseFont = True
        Me.txtPassword.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPassword.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtPassword.Properties.NullValuePrompt = "Contraseña"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.Size = New System.Drawing.Size(237, 26)
        Me.txtPassword.TabIndex = 2
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(171, 139)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.txtUser.Properties.Appearance.Options.UseFont = True
        Me.txtUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtUser.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtUser.Properties.NullValuePrompt = "Usuario"
        Me.txtUser.Size = New System.Drawing.Size(237, 26)
        Me.txtUser.TabIndex = 1
        '
        'PBHeader
        '
        Me.PBHeader.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBHeader.Image = My.Resources.Resources.login_01
        Me.PBHeader.Location = New System.Drawing.Point(-16, 0)
        Me.PBHeader.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PBHeader.Name = "PBHeader"
        Me.PBHeader.Size = New System.Drawing.Size(546, 86)
        Me.PBHeader.TabIndex = 91
        Me.PBHeader.TabStop = False
        Me.PBHeader.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.lblVersion.Appearance.Options.UseFont = True
        Me.lblVersion.Appearance.Options.UseForeColor = True
        Me.lblVersion.Location = New System.Drawing.Point(153, -303)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(105, 16)
        Me.lblVersion.TabIndex = 93
        Me.lblVersion.Text = "v.: 4.0.1.4 {Rc1}"
        Me.lblVersion.Visible = False
        '
        'PBBackground
        '
        Me.PBBackground.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PBBackground.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PBBackground.Image = My.Resources.Resources.BackgroundBody
        Me.PBBackground.Location = New System.Drawing.Point(-12, 0)
        Me.PBBackground.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PBBackground.Name = "PBBackground"
        Me.PBBackground.Size = New System.Drawing.Size(546, 427)
        Me.PBBackground.TabIndex = 94
        Me.PBBackground.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 900000
        '
        'Timer3
        '
        Me.Timer3.Interval = 5000
        '
        'TileNavPane1
        '
        Me.TileNavPane1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(52, Byte), Integer))
        Me.TileNavPane1.Appearance.Options.UseBackColor = True
        Me.TileNavPane1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TileNavPane1.Buttons.Add(Me.NavBtnInformes)
        Me.TileNavPane1.Buttons.Add(Me.NavCatRed)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnRed)
        Me.TileNavPane1.Buttons.Add(Me.NavCatSeg)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnSegmentacion)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnVisualizador)
        Me.TileNavPane1.Buttons.Add(Me.NavCatMantenimiento)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnOpciones)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnUsuario)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnLogo)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnActivación)
        Me.TileNavPane1.Buttons.Add(Me.btnRecordarContraseña)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnProxy)
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 1013)
        Me.TileNavPane1.LookAndFeel.SkinName = "DevExpress Dark Style"
        Me.TileNavPane1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavPane1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(1736, 49)
        Me.TileNavPane1.TabIndex = 90
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'NavBtnInformes
        '
        Me.NavBtnInformes.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavBtnInformes.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnInformes.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnInformes.Caption = "Informes"
        Me.NavBtnInformes.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnInformes.ImageOptions.Image = CType(resources.GetObject("NavBtnInformes.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnInformes.Name = "NavBtnInformes"
        Me.NavBtnInformes.Visible = False
        '
        'NavCatRed
        '
        Me.NavCatRed.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavCatRed.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavCatRed.AppearanceHovered.Options.UseBackColor = True
        Me.NavCatRed.Caption = "Red"
        Me.NavCatRed.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavCatRed.ImageOptions.Image = CType(resources.GetObject("NavCatRed.ImageOptions.Image"), System.Drawing.Image)
        Me.NavCatRed.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.NavPostVenta, Me.NavVN})
        Me.NavCatRed.Name = "NavCatRed"
        Me.NavCatRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.NavCatRed.Visible = False
        '
        'NavPostVenta
        '
        Me.NavPostVenta.Caption = "PostVenta"
        Me.NavPostVenta.Name = "NavPostVenta"
        Me.NavPostVenta.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.PVConsultar, Me.PVDesarrollo})
        Me.NavPostVenta.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement40.Text = "PostVenta"
        Me.NavPostVenta.Tile.Elements.Add(TileItemElement40)
        Me.NavPostVenta.Tile.Name = "TileBarItem1"
        '
        'PVConsultar
        '
        Me.PVConsultar.Caption = "Consultar"
        Me.PVConsultar.Name = "PVConsultar"
        Me.PVConsultar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement41.Text = "Consultar"
        Me.PVConsultar.Tile.Elements.Add(TileItemElement41)
        Me.PVConsultar.Tile.Name = "TileBarItem3"
        '
        'PVDesarrollo
        '
        Me.PVDesarrollo.Caption = "Desarrollo de red"
        Me.PVDesarrollo.Name = "PVDesarrollo"
        Me.PVDesarrollo.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement42.Text = "Desarrollo de red"
        Me.PVDesarrollo.Tile.Elements.Add(TileItemElement42)
        Me.PVDesarrollo.Tile.Name = "TileBarItem4"
        '
        'NavVN
        '
        Me.NavVN.Caption = "VN"
        Me.NavVN.Name = "NavVN"
        Me.NavVN.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.VNConsultar, Me.VNDesarrollo})
        Me.NavVN.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement43.Text = "VN"
        Me.NavVN.Tile.Elements.Add(TileItemElement43)
        Me.NavVN.Tile.Name = "TileBarItem2"
        '
        'VNConsultar
        '
        Me.VNConsultar.Caption = "Consultar"
        Me.VNConsultar.Name = "VNConsultar"
        Me.VNConsultar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement44.Text = "Consultar"
        Me.VNConsultar.Tile.Elements.Add(TileItemElement44)
        Me.VNConsultar.Tile.Name = "TileBarItem5"
        '
        'VNDesarrollo
        '
        Me.VNDesarrollo.Caption = "Administración/Análisis"
        Me.VNDesarrollo.Name = "VNDesarrollo"
        Me.VNDesarrollo.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement45.Text = "Desarrollo de red"
        Me.VNDesarrollo.Tile.Elements.Add(TileItemElement45)
        Me.VNDesarrollo.Tile.Name = "TileBarItem6"
        '
        'NavBtnRed
        '
        Me.NavBtnRed.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavBtnRed.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnRed.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnRed.Caption = "OLD_Red"
        Me.NavBtnRed.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnRed.ImageOptions.Image = CType(resources.GetObject("NavBtnRed.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnRed.Name = "NavBtnRed"
        Me.NavBtnRed.Visible = False
        '
        'NavCatSeg
        '
        Me.NavCatSeg.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavCatSeg.Caption = "Segmentación"
        Me.NavCatSeg.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavCatSeg.ImageOptions.Image = CType(resources.GetObject("NavCatSeg.ImageOptions.Image"), System.Drawing.Image)
        Me.NavCatSeg.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.SegConsultar, Me.SegMantenimiento})
        Me.NavCatSeg.Name = "NavCatSeg"
        Me.NavCatSeg.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.NavCatSeg.Visible = False
        '
        'SegConsultar
        '
        Me.SegConsultar.Caption = "Consultar"
        Me.SegConsultar.Name = "SegConsultar"
        Me.SegConsultar.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement46.Text = "Consultar"
        Me.SegConsultar.Tile.Elements.Add(TileItemElement46)
        Me.SegConsultar.Tile.Name = "TileBarItem7"
        '
        'SegMantenimiento
        '
        Me.SegMantenimiento.Caption = "Mantenimiento"
        Me.SegMantenimiento.Name = "SegMantenimiento"
        Me.SegMantenimiento.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement47.Text = "Mantenimiento"
        Me.SegMantenimiento.Tile.Elements.Add(TileItemElement47)
        Me.SegMantenimiento.Tile.Name = "TileBarItem8"
        '
        'NavBtnSegmentacion
        '
        Me.NavBtnSegmentacion.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavBtnSegmentacion.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnSegmentacion.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnSegmentacion.Caption = "OLD_Segmentación"
        Me.NavBtnSegmentacion.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnSegmentacion.ImageOptions.Image = CType(resources.GetObject("NavBtnSegmentacion.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnSegmentacion.Name = "NavBtnSegmentacion"
        Me.NavBtnSegmentacion.Visible = False
        '
        'NavBtnVisualizador
        '
        Me.NavBtnVisualizador.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavBtnVisualizador.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnVisualizador.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnVisualizador.Caption = "Visualizador"
        Me.NavBtnVisualizador.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnVisualizador.ImageOptions.Image = CType(resources.GetObject("NavBtnVisualizador.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnVisualizador.Name = "NavBtnVisualizador"
        Me.NavBtnVisualizador.Visible = False
        '
        'NavCatMantenimiento
        '
        Me.NavCatMantenimiento.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavCatMantenimiento.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavCatMantenimiento.AppearanceHovered.Options.UseBackColor = True
        Me.NavCatMantenimiento.Caption = "Mantenimiento"
        Me.NavCatMantenimiento.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavCatMantenimiento.ImageOptions.Image = CType(resources.GetObject("NavCatMantenimiento.ImageOptions.Image"), System.Drawing.Image)
        Me.NavCatMantenimiento.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.TileNavItemRed, Me.TileNavItemSegmentacion, Me.TileNavItemDesarrolloRed})
        Me.NavCatMantenimiento.Name = "NavCatMantenimiento"
        Me.NavCatMantenimiento.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.NavCatMantenimiento.Visible = False
        '
        'TileNavItemRed
        '
        Me.TileNavItemRed.Caption = "RED de Concesionarios"
        Me.TileNavItemRed.Enabled = False
        Me.TileNavItemRed.GroupName = "Mantenimiento"
        Me.TileNavItemRed.ImageOptions.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.TileNavItemRed.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TileNavItemRed.ImageOptions.Image = CType(resources.GetObject("TileNavItemRed.ImageOptions.Image"), System.Drawing.Image)
        Me.TileNavItemRed.Name = "TileNavItemRed"
        Me.TileNavItemRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement48.Text = "RED de Concesionarios"
        Me.TileNavItemRed.Tile.Elements.Add(TileItemElement48)
        Me.TileNavItemRed.Tile.Name = "TileBarItemRed"
        '
        'TileNavItemSegmentacion
        '
        Me.TileNavItemSegmentacion.Caption = "SEGMENTACION"
        Me.TileNavItemSegmentacion.Enabled = False
        Me.TileNavItemSegmentacion.GroupName = "Mantenimiento"
        Me.TileNavItemSegmentacion.Name = "TileNavItemSegmentacion"
        Me.TileNavItemSegmentacion.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement49.Text = "SEGMENTACION"
        Me.TileNavItemSegmentacion.Tile.Elements.Add(TileItemElement49)
        Me.TileNavItemSegmentacion.Tile.Name = "TileBarItemSegmentacion"
        '
        'TileNavItemDesarrolloRed
        '
        Me.TileNavItemDesarrolloRed.Caption = "DESARROLLO de RED"
        Me.TileNavItemDesarrolloRed.Enabled = False
        Me.TileNavItemDesarrolloRed.GroupName = "Desarrollo"
        Me.TileNavItemDesarrolloRed.Name = "TileNavItemDesarrolloRed"
        Me.TileNavItemDesarrolloRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement50.Text = "DESARROLLO de RED"
        Me.TileNavItemDesarrolloRed.Tile.Elements.Add(TileItemElement50)
        Me.TileNavItemDesarrolloRed.Tile.Name = "TileBarItemDesarrolloRed"
        '
        'NavBtnOpciones
        '
        Me.NavBtnOpciones.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavBtnOpciones.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnOpciones.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnOpciones.Caption = Nothing
        Me.NavBtnOpciones.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnOpciones.ImageOptions.Image = CType(resources.GetObject("NavBtnOpciones.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnOpciones.Name = "NavBtnOpciones"
        Me.NavBtnOpciones.Visible = False
        '
        'NavBtnUsuario
        '
        Me.NavBtnUsuario.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavBtnUsuario.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnUsuario.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnUsuario.Caption = Nothing
        Me.NavBtnUsuario.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnUsuario.ImageOptions.Image = CType(resources.GetObject("NavBtnUsuario.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnUsuario.Name = "NavBtnUsuario"
        Me.NavBtnUsuario.Visible = False
        '
        'NavBtnLogo
        '
        Me.NavBtnLogo.Caption = Nothing
        Me.NavBtnLogo.ImageOptions.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavBtnLogo.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.NavBtnLogo.ImageOptions.Image = My.Resources.Resources.Logo_PELRAVEL_Dark_micro
        Me.NavBtnLogo.Name = "NavBtnLogo"
        '
        'NavBtnActivación
        '
        Me.NavBtnActivación.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavBtnActivación.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnActivación.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnActivación.Caption = "Activación"
        Me.NavBtnActivación.Enabled = False
        Me.NavBtnActivación.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnActivación.ImageOptions.Image = My.Resources.Resources.code
        Me.NavBtnActivación.Name = "NavBtnActivación"
        '
        'btnRecordarContraseña
        '
        Me.btnRecordarContraseña.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.btnRecordarContraseña.Caption = "Recordar contraseña"
        Me.btnRecordarContraseña.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.btnRecordarContraseña.ImageOptions.Image = CType(resources.GetObject("btnRecordarContraseña.ImageOptions.Image"), System.Drawing.Image)
        Me.btnRecordarContraseña.Name = "btnRecordarContraseña"
        '
        'NavBtnProxy
        '
        Me.NavBtnProxy.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavBtnProxy.AppearanceHovered.BackColor = System.Drawing.Color.Silver
        Me.NavBtnProxy.AppearanceHovered.Options.UseBackColor = True
        Me.NavBtnProxy.Caption = "Proxy"
        Me.NavBtnProxy.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnProxy.ImageOptions.Image = CType(resources.GetObject("NavBtnProxy.ImageOptions.Image"), System.Drawing.Image)
        Me.NavBtnProxy.Name = "NavBtnProxy"
        '
        'TxtUsuario
        '
        Me.TxtUsuario.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TxtUsuario.Appearance.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUsuario.Appearance.Options.UseFont = True
        Me.TxtUsuario.Appearance.Options.UseTextOptions = True
        Me.TxtUsuario.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.TxtUsuario.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.TxtUsuario.Location = New System.Drawing.Point(5, 11)
        Me.TxtUsuario.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TxtUsuario.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxtUsuario.Name = "TxtUsuario"
        Me.TxtUsuario.Size = New System.Drawing.Size(197, 76)
        Me.TxtUsuario.TabIndex = 87
        Me.TxtUsuario.Text = "Nombre de Usuario"
        Me.TxtUsuario.Visible = False
        '
        'TxtEmpresa
        '
        Me.TxtEmpresa.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.TxtEmpresa.Appearance.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmpresa.Appearance.Options.UseFont = True
        Me.TxtEmpresa.Location = New System.Drawing.Point(5, 95)
        Me.TxtEmpresa.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TxtEmpresa.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TxtEmpresa.Name = "TxtEmpresa"
        Me.TxtEmpresa.Size = New System.Drawing.Size(82, 28)
        Me.TxtEmpresa.TabIndex = 88
        Me.TxtEmpresa.Text = "Empresa"
        Me.TxtEmpresa.Visible = False
        '
        'lcRedEleg
        '
        Me.lcRedEleg.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcRedEleg.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcRedEleg.Appearance.Options.UseFont = True
        Me.lcRedEleg.Location = New System.Drawing.Point(6, 271)
        Me.lcRedEleg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcRedEleg.Name = "lcRedEleg"
        Me.lcRedEleg.Size = New System.Drawing.Size(88, 18)
        Me.lcRedEleg.TabIndex = 104
        Me.lcRedEleg.Text = "Red Elegida"
        '
        'lcSegSinAsig
        '
        Me.lcSegSinAsig.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcSegSinAsig.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcSegSinAsig.Appearance.Options.UseFont = True
        Me.lcSegSinAsig.Location = New System.Drawing.Point(6, 508)
        Me.lcSegSinAsig.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcSegSinAsig.Name = "lcSegSinAsig"
        Me.lcSegSinAsig.Size = New System.Drawing.Size(99, 18)
        Me.lcSegSinAsig.TabIndex = 103
        Me.lcSegSinAsig.Text = "Seg Sin Asignar"
        '
        'lcTipoSeg
        '
        Me.lcTipoSeg.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcTipoSeg.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTipoSeg.Appearance.Options.UseFont = True
        Me.lcTipoSeg.Location = New System.Drawing.Point(6, 485)
        Me.lcTipoSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcTipoSeg.Name = "lcTipoSeg"
        Me.lcTipoSeg.Size = New System.Drawing.Size(70, 18)
        Me.lcTipoSeg.TabIndex = 102
        Me.lcTipoSeg.Text = "Tipo Segm"
        '
        'lcTerritorios
        '
        Me.lcTerritorios.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcTerritorios.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTerritorios.Appearance.Options.UseFont = True
        Me.lcTerritorios.Location = New System.Drawing.Point(6, 417)
        Me.lcTerritorios.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcTerritorios.Name = "lcTerritorios"
        Me.lcTerritorios.Size = New System.Drawing.Size(65, 18)
        Me.lcTerritorios.TabIndex = 101
        Me.lcTerritorios.Text = "Territorios"
        '
        'lcRedesDisp
        '
        Me.lcRedesDisp.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcRedesDisp.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcRedesDisp.Appearance.Options.UseFont = True
        Me.lcRedesDisp.Location = New System.Drawing.Point(6, 394)
        Me.lcRedesDisp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcRedesDisp.Name = "lcRedesDisp"
        Me.lcRedesDisp.Size = New System.Drawing.Size(115, 18)
        Me.lcRedesDisp.TabIndex = 100
        Me.lcRedesDisp.Text = "Redes Disponibles"
        '
        'lcTitSeg
        '
        Me.lcTitSeg.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcTitSeg.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitSeg.Appearance.Options.UseFont = True
        Me.lcTitSeg.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lcTitSeg.Location = New System.Drawing.Point(6, 459)
        Me.lcTitSeg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcTitSeg.Name = "lcTitSeg"
        Me.lcTitSeg.Size = New System.Drawing.Size(111, 17)
        Me.lcTitSeg.TabIndex = 99
        Me.lcTitSeg.Text = "SEGMENTACIÓN"
        '
        'lcTitRed
        '
        Me.lcTitRed.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcTitRed.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitRed.Appearance.Options.UseFont = True
        Me.lcTitRed.Location = New System.Drawing.Point(6, 369)
        Me.lcTitRed.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcTitRed.Name = "lcTitRed"
        Me.lcTitRed.Size = New System.Drawing.Size(31, 18)
        Me.lcTitRed.TabIndex = 98
        Me.lcTitRed.Text = "RED"
        '
        'lcTitInf
        '
        Me.lcTitInf.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcTitInf.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcTitInf.Appearance.Options.UseFont = True
        Me.lcTitInf.Location = New System.Drawing.Point(6, 305)
        Me.lcTitInf.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcTitInf.Name = "lcTitInf"
        Me.lcTitInf.Size = New System.Drawing.Size(83, 18)
        Me.lcTitInf.TabIndex = 97
        Me.lcTitInf.Text = "INFORMES"
        '
        'lcDatosHasta
        '
        Me.lcDatosHasta.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcDatosHasta.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcDatosHasta.Appearance.Options.UseFont = True
        Me.lcDatosHasta.Location = New System.Drawing.Point(6, 327)
        Me.lcDatosHasta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcDatosHasta.Name = "lcDatosHasta"
        Me.lcDatosHasta.Size = New System.Drawing.Size(84, 18)
        Me.lcDatosHasta.TabIndex = 96
        Me.lcDatosHasta.Text = "Datos hasta:"
        '
        'lcBDDSub
        '
        Me.lcBDDSub.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcBDDSub.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lcBDDSub.Appearance.Options.UseFont = True
        Me.lcBDDSub.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.lcBDDSub.Location = New System.Drawing.Point(5, 242)
        Me.lcBDDSub.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lcBDDSub.Name = "lcBDDSub"
        Me.lcBDDSub.Size = New System.Drawing.Size(121, 24)
        Me.lcBDDSub.TabIndex = 95
        Me.lcBDDSub.Text = "BDD Market"
        '
        'pcDashboard
        '
        Me.pcDashboard.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pcDashboard.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pcDashboard.Appearance.Options.UseBackColor = True
        Me.pcDashboard.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pcDashboard.Controls.Add(Me.sbManualDash)
        Me.pcDashboard.Controls.Add(Me.sbRefreshDash)
        Me.pcDashboard.Controls.Add(Me.DashboardViewer1)
        Me.pcDashboard.Controls.Add(Me.Pb2)
        Me.pcDashboard.Location = New System.Drawing.Point(222, 49)
        Me.pcDashboard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pcDashboard.Name = "pcDashboard"
        Me.pcDashboard.Size = New System.Drawing.Size(1505, 553)
        Me.pcDashboard.TabIndex = 92
        Me.pcDashboard.Visible = False
        '
        'sbManualDash
        '
        Me.sbManualDash.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbManualDash.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.sbManualDash.ImageOptions.Image = CType(resources.GetObject("sbManualDash.ImageOptions.Image"), System.Drawing.Image)
        Me.sbManualDash.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.sbManualDash.Location = New System.Drawing.Point(1284, 7)
        Me.sbManualDash.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sbManualDash.Name = "sbManualDash"
        Me.sbManualDash.Size = New System.Drawing.Size(21, 22)
        Me.sbManualDash.TabIndex = 97
        Me.sbManualDash.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Information
        Me.sbManualDash.ToolTipTitle = "Abrir manual en un nuevo navegador"
        '
        'sbRefreshDash
        '
        Me.sbRefreshDash.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbRefreshDash.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.sbRefreshDash.ImageOptions.Image = CType(resources.GetObject("sbRefreshDash.ImageOptions.Image"), System.Drawing.Image)
        Me.sbRefreshDash.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.sbRefreshDash.Location = New System.Drawing.Point(1312, 7)
        Me.sbRefreshDash.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sbRefreshDash.Name = "sbRefreshDash"
        Me.sbRefreshDash.Size = New System.Drawing.Size(21, 22)
        Me.sbRefreshDash.TabIndex = 96
        Me.sbRefreshDash.ToolTipIconType = DevExpress.Utils.ToolTipIconType.Application
        Me.sbRefreshDash.ToolTipTitle = "Refrescar el Dashboard"
        '
        'DashboardViewer1
        '
        Me.DashboardViewer1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.DashboardViewer1.Appearance.Options.UseBackColor = True
        Me.DashboardViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DashboardViewer1.Location = New System.Drawing.Point(0, 0)
        Me.DashboardViewer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DashboardViewer1.Name = "DashboardViewer1"
        Me.DashboardViewer1.Size = New System.Drawing.Size(1505, 553)
        Me.DashboardViewer1.TabIndex = 98
        '
        'pcInfo
        '
        Me.pcInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pcInfo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pcInfo.Appearance.Options.UseBackColor = True
        Me.pcInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pcInfo.Controls.Add(Me.labelCopyright)
        Me.pcInfo.Controls.Add(Me.lblVer)
        Me.pcInfo.Controls.Add(Me.grpProgress)
        Me.pcInfo.Controls.Add(Me.TxtUsuario)
        Me.pcInfo.Controls.Add(Me.TxtEmpresa)
        Me.pcInfo.Controls.Add(Me.lcRedEleg)
        Me.pcInfo.Controls.Add(Me.lcBDDSub)
        Me.pcInfo.Controls.Add(Me.LblNoActualizada)
        Me.pcInfo.Controls.Add(Me.lcSegSinAsig)
        Me.pcInfo.Controls.Add(Me.lcDatosHasta)
        Me.pcInfo.Controls.Add(Me.lcTipoSeg)
        Me.pcInfo.Controls.Add(Me.LblActualizada)
        Me.pcInfo.Controls.Add(Me.lcTitInf)
        Me.pcInfo.Controls.Add(Me.lcTerritorios)
        Me.pcInfo.Controls.Add(Me.Logo)
        Me.pcInfo.Controls.Add(Me.lcTitRed)
        Me.pcInfo.Controls.Add(Me.lcRedesDisp)
        Me.pcInfo.Controls.Add(Me.lcTitSeg)
        Me.pcInfo.Location = New System.Drawing.Point(7, 49)
        Me.pcInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pcInfo.Name = "pcInfo"
        Me.pcInfo.Size = New System.Drawing.Size(211, 1020)
        Me.pcInfo.TabIndex = 105
        '
        'labelCopyright
        '
        Me.labelCopyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelCopyright.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelCopyright.Appearance.Options.UseFont = True
        Me.labelCopyright.Location = New System.Drawing.Point(5, 972)
        Me.labelCopyright.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.labelCopyright.Name = "labelCopyright"
        Me.labelCopyright.Size = New System.Drawing.Size(66, 17)
        Me.labelCopyright.TabIndex = 107
        Me.labelCopyright.Text = "copyright"
        '
        'lblVer
        '
        Me.lblVer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVer.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblVer.Appearance.Options.UseFont = True
        Me.lblVer.Location = New System.Drawing.Point(5, 926)
        Me.lblVer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(72, 17)
        Me.lblVer.TabIndex = 106
        Me.lblVer.Text = "Ver x.x.x.x"
        '
        'grpProgress
        '
        Me.grpProgress.Location = New System.Drawing.Point(23, 559)
        Me.grpProgress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpProgress.Name = "grpProgress"
        Me.grpProgress.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpProgress.Size = New System.Drawing.Size(96, 94)
        Me.grpProgress.TabIndex = 105
        Me.grpProgress.TabStop = False
        Me.grpProgress.Visible = False
        '
        'Logo
        '
        Me.Logo.Image = CType(resources.GetObject("Logo.Image"), System.Drawing.Image)
        Me.Logo.Location = New System.Drawing.Point(31, 130)
        Me.Logo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Logo.Name = "Logo"
        Me.Logo.Size = New System.Drawing.Size(139, 49)
        Me.Logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Logo.TabIndex = 85
        Me.Logo.TabStop = False
        Me.Logo.Visible = False
        '
        'Timer10
        '
        Me.Timer10.Interval = 60000
        '
        'Timer20
        '
        Me.Timer20.Interval = 300000
        '
        'Timer30
        '
        Me.Timer30.Interval = 600000
        '
        'Timer40
        '
        Me.Timer40.Interval = 600000
        '
        'Timer50
        '
        Me.Timer50.Interval = 1000000
        '
        'frmPass_new
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1736, 1062)
        Me.Controls.Add(Me.pcInfo)
        Me.Controls.Add(Me.pcDashboard)
        Me.Controls.Add(Me.TileNavPane1)
        Me.Controls.Add(Me.GrpAcceso)
        Me.IconOptions.Icon = CType(resources.GetObject("frmPass_new.IconOptions.Icon"), System.Drawing.Icon)
        Me.IconOptions.Image = CType(resources.GetObject("frmPass_new.IconOptions.Image"), System.Drawing.Image)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmPass_new"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SIMMIX®"
        CType(Me.Pb2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpAcceso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpAcceso.ResumeLayout(False)
        Me.GrpAcceso.PerformLayout()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBBackground, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcDashboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcDashboard.ResumeLayout(False)
        CType(Me.DashboardViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcInfo.ResumeLayout(False)
        Me.pcInfo.PerformLayout()
        CType(Me.Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
