<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_MenuImpresion
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserC_MenuImpresion))
        Me.bGenerarMenu = New DevExpress.XtraEditors.SimpleButton()
        Me.lNombreMenu = New DevExpress.XtraEditors.LabelControl()
        Me.CBApaisado = New DevExpress.XtraEditors.CheckEdit()
        Me.cGeotipos1 = New DevExpress.XtraEditors.CheckEdit()
        Me.cGeotipos2 = New DevExpress.XtraEditors.CheckEdit()
        Me.cGeotipos = New DevExpress.XtraEditors.CheckEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.imgMapa = New System.Windows.Forms.PictureBox()
        Me.imgEficienciaPV = New System.Windows.Forms.PictureBox()
        Me.imgCoberturas = New System.Windows.Forms.PictureBox()
        Me.imgGridMSNS = New System.Windows.Forms.PictureBox()
        Me.imgMSNS = New System.Windows.Forms.PictureBox()
        Me.imgGraficoEficienciaPV = New System.Windows.Forms.PictureBox()
        Me.imgGeotipos = New System.Windows.Forms.PictureBox()
        Me.cGridCoberturas2 = New DevExpress.XtraEditors.CheckEdit()
        Me.cGridCoberturas1 = New DevExpress.XtraEditors.CheckEdit()
        Me.lMapa = New DevExpress.XtraEditors.LabelControl()
        Me.cMapa = New DevExpress.XtraEditors.CheckEdit()
        Me.lEficiencia = New DevExpress.XtraEditors.LabelControl()
        Me.cEficiencia = New DevExpress.XtraEditors.CheckEdit()
        Me.lGridCoberturas = New DevExpress.XtraEditors.LabelControl()
        Me.cGridCoberturas = New DevExpress.XtraEditors.CheckEdit()
        Me.lGridMarket = New DevExpress.XtraEditors.LabelControl()
        Me.cGridMarket = New DevExpress.XtraEditors.CheckEdit()
        Me.cGridMarket2 = New DevExpress.XtraEditors.CheckEdit()
        Me.cGridMarket1 = New DevExpress.XtraEditors.CheckEdit()
        Me.lMarket = New DevExpress.XtraEditors.LabelControl()
        Me.cMarket = New DevExpress.XtraEditors.CheckEdit()
        Me.cMarket2 = New DevExpress.XtraEditors.CheckEdit()
        Me.cMarket1 = New DevExpress.XtraEditors.CheckEdit()
        Me.lGridEficiencia = New DevExpress.XtraEditors.LabelControl()
        Me.cGridEficiencia = New DevExpress.XtraEditors.CheckEdit()
        Me.cGridEficiencia2 = New DevExpress.XtraEditors.CheckEdit()
        Me.cGridEficiencia1 = New DevExpress.XtraEditors.CheckEdit()
        Me.lGeotipos = New DevExpress.XtraEditors.LabelControl()
        Me.lComunes = New DevExpress.XtraEditors.LabelControl()
        Me.lSeleccion = New DevExpress.XtraEditors.LabelControl()
        Me.tsTodo = New DevExpress.XtraEditors.ToggleSwitch()
        CType(Me.CBApaisado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGeotipos1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGeotipos2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGeotipos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.imgMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgCoberturas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgGridMSNS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMSNS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgGraficoEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgGeotipos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridCoberturas2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridCoberturas1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cMapa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cEficiencia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridCoberturas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridMarket.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridMarket2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridMarket1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cMarket.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cMarket2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cMarket1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridEficiencia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridEficiencia2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cGridEficiencia1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsTodo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bGenerarMenu
        '
        Me.bGenerarMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bGenerarMenu.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.bGenerarMenu.Appearance.Options.UseFont = True
        Me.bGenerarMenu.Location = New System.Drawing.Point(808, 594)
        Me.bGenerarMenu.Name = "bGenerarMenu"
        Me.bGenerarMenu.Size = New System.Drawing.Size(138, 43)
        Me.bGenerarMenu.TabIndex = 1
        Me.bGenerarMenu.Text = "Generar documento"
        '
        'lNombreMenu
        '
        Me.lNombreMenu.Appearance.Font = New System.Drawing.Font("Calibri", 25.0!, System.Drawing.FontStyle.Bold)
        Me.lNombreMenu.Location = New System.Drawing.Point(27, 22)
        Me.lNombreMenu.Name = "lNombreMenu"
        Me.lNombreMenu.Size = New System.Drawing.Size(271, 40)
        Me.lNombreMenu.TabIndex = 2
        Me.lNombreMenu.Text = "Menú de Impresión"
        '
        'CBApaisado
        '
        Me.CBApaisado.Location = New System.Drawing.Point(46, 112)
        Me.CBApaisado.Name = "CBApaisado"
        Me.CBApaisado.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.CBApaisado.Properties.Appearance.Options.UseFont = True
        Me.CBApaisado.Properties.Caption = "Apaisado"
        Me.CBApaisado.Size = New System.Drawing.Size(75, 19)
        Me.CBApaisado.TabIndex = 3
        '
        'cGeotipos1
        '
        Me.cGeotipos1.Location = New System.Drawing.Point(585, 317)
        Me.cGeotipos1.Name = "cGeotipos1"
        Me.cGeotipos1.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGeotipos1.Properties.Appearance.Options.UseFont = True
        Me.cGeotipos1.Properties.Caption = "Gráfico"
        Me.cGeotipos1.Size = New System.Drawing.Size(75, 19)
        Me.cGeotipos1.TabIndex = 6
        '
        'cGeotipos2
        '
        Me.cGeotipos2.Location = New System.Drawing.Point(881, 220)
        Me.cGeotipos2.Name = "cGeotipos2"
        Me.cGeotipos2.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGeotipos2.Properties.Appearance.Options.UseFont = True
        Me.cGeotipos2.Properties.Caption = "Tabla"
        Me.cGeotipos2.Size = New System.Drawing.Size(75, 19)
        Me.cGeotipos2.TabIndex = 8
        '
        'cGeotipos
        '
        Me.cGeotipos.Location = New System.Drawing.Point(522, 317)
        Me.cGeotipos.Name = "cGeotipos"
        Me.cGeotipos.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGeotipos.Properties.Appearance.Options.UseFont = True
        Me.cGeotipos.Properties.Caption = "Todo"
        Me.cGeotipos.Size = New System.Drawing.Size(57, 19)
        Me.cGeotipos.TabIndex = 9
        '
        'PanelControl1
        '
        Me.PanelControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.PanelControl1.ContentImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.PanelControl1.Controls.Add(Me.imgMapa)
        Me.PanelControl1.Controls.Add(Me.imgEficienciaPV)
        Me.PanelControl1.Controls.Add(Me.imgCoberturas)
        Me.PanelControl1.Controls.Add(Me.imgGridMSNS)
        Me.PanelControl1.Controls.Add(Me.imgMSNS)
        Me.PanelControl1.Controls.Add(Me.imgGraficoEficienciaPV)
        Me.PanelControl1.Controls.Add(Me.imgGeotipos)
        Me.PanelControl1.Controls.Add(Me.cGridCoberturas2)
        Me.PanelControl1.Controls.Add(Me.cGeotipos1)
        Me.PanelControl1.Controls.Add(Me.cGridCoberturas1)
        Me.PanelControl1.Controls.Add(Me.lMapa)
        Me.PanelControl1.Controls.Add(Me.cGeotipos)
        Me.PanelControl1.Controls.Add(Me.cMapa)
        Me.PanelControl1.Controls.Add(Me.lGeotipos)
        Me.PanelControl1.Controls.Add(Me.lEficiencia)
        Me.PanelControl1.Controls.Add(Me.cEficiencia)
        Me.PanelControl1.Controls.Add(Me.lGridCoberturas)
        Me.PanelControl1.Controls.Add(Me.cGridCoberturas)
        Me.PanelControl1.Controls.Add(Me.lGridMarket)
        Me.PanelControl1.Controls.Add(Me.cGridMarket)
        Me.PanelControl1.Controls.Add(Me.cGridMarket2)
        Me.PanelControl1.Controls.Add(Me.cGridMarket1)
        Me.PanelControl1.Controls.Add(Me.lMarket)
        Me.PanelControl1.Controls.Add(Me.cMarket)
        Me.PanelControl1.Controls.Add(Me.cMarket2)
        Me.PanelControl1.Controls.Add(Me.cMarket1)
        Me.PanelControl1.Controls.Add(Me.lGridEficiencia)
        Me.PanelControl1.Controls.Add(Me.cGridEficiencia)
        Me.PanelControl1.Controls.Add(Me.cGridEficiencia2)
        Me.PanelControl1.Controls.Add(Me.cGridEficiencia1)
        Me.PanelControl1.Location = New System.Drawing.Point(27, 212)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(919, 367)
        Me.PanelControl1.TabIndex = 10
        '
        'imgMapa
        '
        Me.imgMapa.Image = CType(resources.GetObject("imgMapa.Image"), System.Drawing.Image)
        Me.imgMapa.Location = New System.Drawing.Point(752, 223)
        Me.imgMapa.Name = "imgMapa"
        Me.imgMapa.Size = New System.Drawing.Size(100, 68)
        Me.imgMapa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgMapa.TabIndex = 41
        Me.imgMapa.TabStop = False
        '
        'imgEficienciaPV
        '
        Me.imgEficienciaPV.Image = CType(resources.GetObject("imgEficienciaPV.Image"), System.Drawing.Image)
        Me.imgEficienciaPV.Location = New System.Drawing.Point(77, 223)
        Me.imgEficienciaPV.Name = "imgEficienciaPV"
        Me.imgEficienciaPV.Size = New System.Drawing.Size(100, 68)
        Me.imgEficienciaPV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgEficienciaPV.TabIndex = 40
        Me.imgEficienciaPV.TabStop = False
        '
        'imgCoberturas
        '
        Me.imgCoberturas.Image = CType(resources.GetObject("imgCoberturas.Image"), System.Drawing.Image)
        Me.imgCoberturas.Location = New System.Drawing.Point(696, 42)
        Me.imgCoberturas.Name = "imgCoberturas"
        Me.imgCoberturas.Size = New System.Drawing.Size(100, 68)
        Me.imgCoberturas.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgCoberturas.TabIndex = 39
        Me.imgCoberturas.TabStop = False
        '
        'imgGridMSNS
        '
        Me.imgGridMSNS.Image = CType(resources.GetObject("imgGridMSNS.Image"), System.Drawing.Image)
        Me.imgGridMSNS.Location = New System.Drawing.Point(414, 42)
        Me.imgGridMSNS.Name = "imgGridMSNS"
        Me.imgGridMSNS.Size = New System.Drawing.Size(100, 68)
        Me.imgGridMSNS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgGridMSNS.TabIndex = 38
        Me.imgGridMSNS.TabStop = False
        '
        'imgMSNS
        '
        Me.imgMSNS.Image = CType(resources.GetObject("imgMSNS.Image"), System.Drawing.Image)
        Me.imgMSNS.Location = New System.Drawing.Point(115, 42)
        Me.imgMSNS.Name = "imgMSNS"
        Me.imgMSNS.Size = New System.Drawing.Size(100, 68)
        Me.imgMSNS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgMSNS.TabIndex = 37
        Me.imgMSNS.TabStop = False
        '
        'imgGraficoEficienciaPV
        '
        Me.imgGraficoEficienciaPV.Image = CType(resources.GetObject("imgGraficoEficienciaPV.Image"), System.Drawing.Image)
        Me.imgGraficoEficienciaPV.Location = New System.Drawing.Point(295, 223)
        Me.imgGraficoEficienciaPV.Name = "imgGraficoEficienciaPV"
        Me.imgGraficoEficienciaPV.Size = New System.Drawing.Size(100, 68)
        Me.imgGraficoEficienciaPV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgGraficoEficienciaPV.TabIndex = 36
        Me.imgGraficoEficienciaPV.TabStop = False
        '
        'imgGeotipos
        '
        Me.imgGeotipos.Image = CType(resources.GetObject("imgGeotipos.Image"), System.Drawing.Image)
        Me.imgGeotipos.Location = New System.Drawing.Point(532, 223)
        Me.imgGeotipos.Name = "imgGeotipos"
        Me.imgGeotipos.Size = New System.Drawing.Size(100, 68)
        Me.imgGeotipos.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgGeotipos.TabIndex = 35
        Me.imgGeotipos.TabStop = False
        '
        'cGridCoberturas2
        '
        Me.cGridCoberturas2.Location = New System.Drawing.Point(752, 158)
        Me.cGridCoberturas2.Name = "cGridCoberturas2"
        Me.cGridCoberturas2.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridCoberturas2.Properties.Appearance.Options.UseFont = True
        Me.cGridCoberturas2.Properties.Caption = "Selección"
        Me.cGridCoberturas2.Size = New System.Drawing.Size(75, 19)
        Me.cGridCoberturas2.TabIndex = 34
        '
        'cGridCoberturas1
        '
        Me.cGridCoberturas1.Location = New System.Drawing.Point(752, 136)
        Me.cGridCoberturas1.Name = "cGridCoberturas1"
        Me.cGridCoberturas1.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridCoberturas1.Properties.Appearance.Options.UseFont = True
        Me.cGridCoberturas1.Properties.Caption = "Nacional"
        Me.cGridCoberturas1.Size = New System.Drawing.Size(75, 19)
        Me.cGridCoberturas1.TabIndex = 33
        '
        'lMapa
        '
        Me.lMapa.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lMapa.Location = New System.Drawing.Point(752, 297)
        Me.lMapa.Name = "lMapa"
        Me.lMapa.Size = New System.Drawing.Size(35, 18)
        Me.lMapa.TabIndex = 32
        Me.lMapa.Text = "Mapa"
        '
        'cMapa
        '
        Me.cMapa.Location = New System.Drawing.Point(752, 316)
        Me.cMapa.Name = "cMapa"
        Me.cMapa.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cMapa.Properties.Appearance.Options.UseFont = True
        Me.cMapa.Properties.Caption = "Todo"
        Me.cMapa.Size = New System.Drawing.Size(57, 19)
        Me.cMapa.TabIndex = 31
        '
        'lEficiencia
        '
        Me.lEficiencia.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lEficiencia.Location = New System.Drawing.Point(62, 297)
        Me.lEficiencia.Name = "lEficiencia"
        Me.lEficiencia.Size = New System.Drawing.Size(79, 18)
        Me.lEficiencia.TabIndex = 30
        Me.lEficiencia.Text = "Eficiencia PV"
        '
        'cEficiencia
        '
        Me.cEficiencia.Location = New System.Drawing.Point(62, 317)
        Me.cEficiencia.Name = "cEficiencia"
        Me.cEficiencia.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cEficiencia.Properties.Appearance.Options.UseFont = True
        Me.cEficiencia.Properties.Caption = "Todo"
        Me.cEficiencia.Size = New System.Drawing.Size(57, 19)
        Me.cEficiencia.TabIndex = 29
        '
        'lGridCoberturas
        '
        Me.lGridCoberturas.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lGridCoberturas.Location = New System.Drawing.Point(686, 116)
        Me.lGridCoberturas.Name = "lGridCoberturas"
        Me.lGridCoberturas.Size = New System.Drawing.Size(98, 18)
        Me.lGridCoberturas.TabIndex = 26
        Me.lGridCoberturas.Text = "Grid Coberturas"
        '
        'cGridCoberturas
        '
        Me.cGridCoberturas.Location = New System.Drawing.Point(686, 136)
        Me.cGridCoberturas.Name = "cGridCoberturas"
        Me.cGridCoberturas.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridCoberturas.Properties.Appearance.Options.UseFont = True
        Me.cGridCoberturas.Properties.Caption = "Todo"
        Me.cGridCoberturas.Size = New System.Drawing.Size(57, 19)
        Me.cGridCoberturas.TabIndex = 25
        '
        'lGridMarket
        '
        Me.lGridMarket.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lGridMarket.Location = New System.Drawing.Point(361, 116)
        Me.lGridMarket.Name = "lGridMarket"
        Me.lGridMarket.Size = New System.Drawing.Size(211, 18)
        Me.lGridMarket.TabIndex = 22
        Me.lGridMarket.Text = "Grid Market Share/Network Share"
        '
        'cGridMarket
        '
        Me.cGridMarket.Location = New System.Drawing.Point(361, 136)
        Me.cGridMarket.Name = "cGridMarket"
        Me.cGridMarket.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridMarket.Properties.Appearance.Options.UseFont = True
        Me.cGridMarket.Properties.Caption = "Todo"
        Me.cGridMarket.Size = New System.Drawing.Size(57, 19)
        Me.cGridMarket.TabIndex = 21
        '
        'cGridMarket2
        '
        Me.cGridMarket2.Location = New System.Drawing.Point(424, 158)
        Me.cGridMarket2.Name = "cGridMarket2"
        Me.cGridMarket2.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridMarket2.Properties.Appearance.Options.UseFont = True
        Me.cGridMarket2.Properties.Caption = "Selección"
        Me.cGridMarket2.Size = New System.Drawing.Size(75, 19)
        Me.cGridMarket2.TabIndex = 20
        '
        'cGridMarket1
        '
        Me.cGridMarket1.Location = New System.Drawing.Point(424, 136)
        Me.cGridMarket1.Name = "cGridMarket1"
        Me.cGridMarket1.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridMarket1.Properties.Appearance.Options.UseFont = True
        Me.cGridMarket1.Properties.Caption = "Nacional"
        Me.cGridMarket1.Size = New System.Drawing.Size(75, 19)
        Me.cGridMarket1.TabIndex = 19
        '
        'lMarket
        '
        Me.lMarket.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lMarket.Location = New System.Drawing.Point(77, 116)
        Me.lMarket.Name = "lMarket"
        Me.lMarket.Size = New System.Drawing.Size(181, 18)
        Me.lMarket.TabIndex = 18
        Me.lMarket.Text = "Market Share/Network Share"
        '
        'cMarket
        '
        Me.cMarket.Location = New System.Drawing.Point(77, 136)
        Me.cMarket.Name = "cMarket"
        Me.cMarket.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cMarket.Properties.Appearance.Options.UseFont = True
        Me.cMarket.Properties.Caption = "Todo"
        Me.cMarket.Size = New System.Drawing.Size(57, 19)
        Me.cMarket.TabIndex = 17
        '
        'cMarket2
        '
        Me.cMarket2.Location = New System.Drawing.Point(140, 158)
        Me.cMarket2.Name = "cMarket2"
        Me.cMarket2.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cMarket2.Properties.Appearance.Options.UseFont = True
        Me.cMarket2.Properties.Caption = "Selección"
        Me.cMarket2.Size = New System.Drawing.Size(75, 19)
        Me.cMarket2.TabIndex = 16
        '
        'cMarket1
        '
        Me.cMarket1.Location = New System.Drawing.Point(140, 136)
        Me.cMarket1.Name = "cMarket1"
        Me.cMarket1.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cMarket1.Properties.Appearance.Options.UseFont = True
        Me.cMarket1.Properties.Caption = "Nacional"
        Me.cMarket1.Size = New System.Drawing.Size(75, 19)
        Me.cMarket1.TabIndex = 15
        '
        'lGridEficiencia
        '
        Me.lGridEficiencia.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lGridEficiencia.Location = New System.Drawing.Point(280, 297)
        Me.lGridEficiencia.Name = "lGridEficiencia"
        Me.lGridEficiencia.Size = New System.Drawing.Size(127, 18)
        Me.lGridEficiencia.TabIndex = 14
        Me.lGridEficiencia.Text = "Gráfico Eficiencia PV"
        '
        'cGridEficiencia
        '
        Me.cGridEficiencia.Location = New System.Drawing.Point(280, 317)
        Me.cGridEficiencia.Name = "cGridEficiencia"
        Me.cGridEficiencia.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridEficiencia.Properties.Appearance.Options.UseFont = True
        Me.cGridEficiencia.Properties.Caption = "Todo"
        Me.cGridEficiencia.Size = New System.Drawing.Size(60, 19)
        Me.cGridEficiencia.TabIndex = 13
        '
        'cGridEficiencia2
        '
        Me.cGridEficiencia2.Location = New System.Drawing.Point(346, 339)
        Me.cGridEficiencia2.Name = "cGridEficiencia2"
        Me.cGridEficiencia2.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridEficiencia2.Properties.Appearance.Options.UseFont = True
        Me.cGridEficiencia2.Properties.Caption = "Selección"
        Me.cGridEficiencia2.Size = New System.Drawing.Size(75, 19)
        Me.cGridEficiencia2.TabIndex = 12
        '
        'cGridEficiencia1
        '
        Me.cGridEficiencia1.Location = New System.Drawing.Point(346, 317)
        Me.cGridEficiencia1.Name = "cGridEficiencia1"
        Me.cGridEficiencia1.Properties.Appearance.Font = New System.Drawing.Font("Calibri", 9.0!)
        Me.cGridEficiencia1.Properties.Appearance.Options.UseFont = True
        Me.cGridEficiencia1.Properties.Caption = "Nacional"
        Me.cGridEficiencia1.Size = New System.Drawing.Size(75, 19)
        Me.cGridEficiencia1.TabIndex = 11
        '
        'lGeotipos
        '
        Me.lGeotipos.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lGeotipos.Appearance.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lGeotipos.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.BottomCenter
        Me.lGeotipos.Location = New System.Drawing.Point(522, 297)
        Me.lGeotipos.Name = "lGeotipos"
        Me.lGeotipos.Size = New System.Drawing.Size(57, 18)
        Me.lGeotipos.TabIndex = 10
        Me.lGeotipos.Text = "Geotipos"
        '
        'lComunes
        '
        Me.lComunes.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lComunes.Location = New System.Drawing.Point(27, 88)
        Me.lComunes.Name = "lComunes"
        Me.lComunes.Size = New System.Drawing.Size(119, 18)
        Me.lComunes.TabIndex = 11
        Me.lComunes.Text = "Controles comunes"
        '
        'lSeleccion
        '
        Me.lSeleccion.Appearance.Font = New System.Drawing.Font("Calibri", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lSeleccion.Location = New System.Drawing.Point(27, 188)
        Me.lSeleccion.Name = "lSeleccion"
        Me.lSeleccion.Size = New System.Drawing.Size(139, 18)
        Me.lSeleccion.TabIndex = 12
        Me.lSeleccion.Text = "Selección de controles"
        '
        'tsTodo
        '
        Me.tsTodo.Location = New System.Drawing.Point(182, 185)
        Me.tsTodo.Name = "tsTodo"
        Me.tsTodo.Properties.OffText = "Nada"
        Me.tsTodo.Properties.OnText = "Todo"
        Me.tsTodo.Size = New System.Drawing.Size(100, 24)
        Me.tsTodo.TabIndex = 13
        '
        'UserC_MenuImpresion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cGeotipos2)
        Me.Controls.Add(Me.tsTodo)
        Me.Controls.Add(Me.lSeleccion)
        Me.Controls.Add(Me.lComunes)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.CBApaisado)
        Me.Controls.Add(Me.lNombreMenu)
        Me.Controls.Add(Me.bGenerarMenu)
        Me.Name = "UserC_MenuImpresion"
        Me.Size = New System.Drawing.Size(975, 652)
        CType(Me.CBApaisado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGeotipos1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGeotipos2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGeotipos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.imgMapa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgCoberturas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgGridMSNS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMSNS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgGraficoEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgGeotipos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridCoberturas2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridCoberturas1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cMapa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cEficiencia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridCoberturas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridMarket.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridMarket2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridMarket1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cMarket.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cMarket2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cMarket1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridEficiencia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridEficiencia2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cGridEficiencia1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsTodo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bGenerarMenu As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lNombreMenu As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CBApaisado As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGeotipos1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGeotipos2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGeotipos As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lGeotipos As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lComunes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lSeleccion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lGridEficiencia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cGridEficiencia As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGridEficiencia2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGridEficiencia1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lMarket As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cMarket As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cMarket2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cMarket1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lGridMarket As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cGridMarket As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGridMarket2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGridMarket1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lGridCoberturas As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cGridCoberturas As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lEficiencia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cEficiencia As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lMapa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cMapa As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tsTodo As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents cGridCoberturas2 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cGridCoberturas1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents imgMapa As PictureBox
    Friend WithEvents imgEficienciaPV As PictureBox
    Friend WithEvents imgCoberturas As PictureBox
    Friend WithEvents imgGridMSNS As PictureBox
    Friend WithEvents imgMSNS As PictureBox
    Friend WithEvents imgGraficoEficienciaPV As PictureBox
    Friend WithEvents imgGeotipos As PictureBox
End Class
