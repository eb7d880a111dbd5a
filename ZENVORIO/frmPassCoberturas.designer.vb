<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPassCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPassCoberturas))
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame1 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame2 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement9 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement10 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement11 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement12 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame3 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement13 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame4 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement14 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement15 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement16 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement17 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement18 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement19 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement20 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement21 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame5 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement22 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemFrame6 As DevExpress.XtraEditors.TileItemFrame = New DevExpress.XtraEditors.TileItemFrame()
        Dim TileItemElement23 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement24 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement25 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement26 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement27 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement28 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement29 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement30 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement31 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement35 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement32 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement33 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement34 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement37 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement36 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement38 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BgW = New System.ComponentModel.BackgroundWorker()
        Me.m_SkinPopup = New Nevron.UI.WinForm.Controls.NPopupNotify()
        Me.MyAlert = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.Imagenes32 = New System.Windows.Forms.ImageList(Me.components)
        Me.TileGroup1 = New DevExpress.XtraEditors.TileGroup()
        Me.TileItem1 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem3 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem4 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem5 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem6 = New DevExpress.XtraEditors.TileItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.TxtUsuario = New DevExpress.XtraEditors.LabelControl()
        Me.TileNavPane1 = New DevExpress.XtraBars.Navigation.TileNavPane()
        Me.NavBtnMantRed = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavCatDesRed = New DevExpress.XtraBars.Navigation.TileNavCategory()
        Me.DesarrolloVentas = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.VentasCoberturas = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.VentasInvasiones = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.VentasCompetencia = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.VentasMapas = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.DesarrolloAnalisis = New DevExpress.XtraBars.Navigation.TileNavItem()
        Me.NavBtnMapas = New DevExpress.XtraBars.Navigation.NavButton()
        Me.NavBtnVisualizador = New DevExpress.XtraBars.Navigation.NavButton()
        Me.TileNavSubItem5 = New DevExpress.XtraBars.Navigation.TileNavSubItem()
        Me.NewLogo = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NewLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'm_SkinPopup
        '
        '
        '
        '
        Me.m_SkinPopup.Caption.ButtonsAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.m_SkinPopup.Caption.ButtonSize = New Nevron.GraphicsCore.NSize(15.0!, 15.0!)
        Me.m_SkinPopup.Caption.ButtonsMargins = New Nevron.UI.NPadding(0, 0, 0, 0)
        Me.m_SkinPopup.Caption.ButtonSpacing = 1
        Me.m_SkinPopup.Caption.CaptionStyle = Nevron.UI.CaptionStyle.Borderless
        CType(Me.m_SkinPopup.Caption.Content, Nevron.UI.NBoundableElement).AutoSizeMask = CType(0, Nevron.UI.AutoSizeMask)
        CType(Me.m_SkinPopup.Caption.Content, Nevron.UI.NKeyboardInputElement).KeyboardInputEnabled = False
        CType(Me.m_SkinPopup.Caption.Content, Nevron.UI.NMouseInputElement).MouseInputEnabled = False
        CType(Me.m_SkinPopup.Caption.Content, Nevron.UI.NThemableElement).Style.TextFillStyle = New Nevron.GraphicsCore.NColorFillStyle(New Nevron.GraphicsCore.NArgbColor(CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte)))
        Me.m_SkinPopup.Caption.Content.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.m_SkinPopup.Caption.Content.TreatAsOneEntity = False
        CType(Me.m_SkinPopup.Caption, Nevron.UI.ToolStrips.NToolItemContainer).DefaultItemStyle = Nevron.UI.ItemStyle.Button
        CType(Me.m_SkinPopup.Caption, Nevron.UI.ToolStrips.NToolItemContainer).ItemLayout = Nevron.UI.ToolStrips.ItemLayout.TextRight
        CType(Me.m_SkinPopup.Caption, Nevron.UI.ToolStrips.NToolItemContainer).ItemSize = New Nevron.GraphicsCore.NSize(0.0!, 0.0!)
        CType(Me.m_SkinPopup.Content, Nevron.UI.NBoundableElement).AutoSizeMask = CType(2, Nevron.UI.AutoSizeMask)
        CType(Me.m_SkinPopup.Content, Nevron.UI.NUIElement).Padding = New Nevron.UI.NPadding(4)
        Me.m_SkinPopup.ShapeTransparentColor = System.Drawing.Color.Empty
        '
        'Imagenes32
        '
        Me.Imagenes32.ImageStream = CType(resources.GetObject("Imagenes32.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Imagenes32.TransparentColor = System.Drawing.Color.Transparent
        Me.Imagenes32.Images.SetKeyName(0, "InfoBox-32x32.png")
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
        TileItemElement1.Image = CType(resources.GetObject("TileItemElement1.Image"), System.Drawing.Image)
        TileItemElement1.Text = "<b>INFORMES"
        TileItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem1.Elements.Add(TileItemElement1)
        Me.TileItem1.Elements.Add(TileItemElement2)
        Me.TileItem1.Elements.Add(TileItemElement3)
        Me.TileItem1.Elements.Add(TileItemElement4)
        Me.TileItem1.FrameAnimationInterval = 2000
        TileItemElement5.Image = CType(resources.GetObject("TileItemElement5.Image"), System.Drawing.Image)
        TileItemElement5.Text = "<b>INFORMES"
        TileItemFrame1.Elements.Add(TileItemElement5)
        TileItemFrame1.Image = CType(resources.GetObject("TileItemFrame1.Image"), System.Drawing.Image)
        TileItemElement6.Text = "<b>INFORMES "
        TileItemElement7.Text = "<br><br>Datos hasta:"
        TileItemElement8.Text = ""
        TileItemFrame2.Elements.Add(TileItemElement6)
        TileItemFrame2.Elements.Add(TileItemElement7)
        TileItemFrame2.Elements.Add(TileItemElement8)
        Me.TileItem1.Frames.Add(TileItemFrame1)
        Me.TileItem1.Frames.Add(TileItemFrame2)
        Me.TileItem1.Name = "TileItem1"
        '
        'TileItem3
        '
        Me.TileItem3.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem3.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement9.Image = CType(resources.GetObject("TileItemElement9.Image"), System.Drawing.Image)
        TileItemElement9.Text = "<b><COLOR=White>RED</COLOR>"
        TileItemElement10.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement11.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement12.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem3.Elements.Add(TileItemElement9)
        Me.TileItem3.Elements.Add(TileItemElement10)
        Me.TileItem3.Elements.Add(TileItemElement11)
        Me.TileItem3.Elements.Add(TileItemElement12)
        TileItemElement13.Image = CType(resources.GetObject("TileItemElement13.Image"), System.Drawing.Image)
        TileItemElement13.Text = "<b><COLOR=White>RED</COLOR>"
        TileItemFrame3.Elements.Add(TileItemElement13)
        TileItemFrame3.Image = CType(resources.GetObject("TileItemFrame3.Image"), System.Drawing.Image)
        TileItemElement14.Text = "<b><COLOR=White>RED</COLOR>"
        TileItemElement15.Text = "<br><br> 5 redes disponibles"
        TileItemElement17.Text = "No hay territorio sin asignar"
        TileItemFrame4.Elements.Add(TileItemElement14)
        TileItemFrame4.Elements.Add(TileItemElement15)
        TileItemFrame4.Elements.Add(TileItemElement16)
        TileItemFrame4.Elements.Add(TileItemElement17)
        Me.TileItem3.Frames.Add(TileItemFrame3)
        Me.TileItem3.Frames.Add(TileItemFrame4)
        Me.TileItem3.Name = "TileItem3"
        '
        'TileItem4
        '
        Me.TileItem4.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem4.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement18.Image = CType(resources.GetObject("TileItemElement18.Image"), System.Drawing.Image)
        TileItemElement18.Text = "<b>SEGMENTACION"
        TileItemElement19.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement20.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement21.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem4.Elements.Add(TileItemElement18)
        Me.TileItem4.Elements.Add(TileItemElement19)
        Me.TileItem4.Elements.Add(TileItemElement20)
        Me.TileItem4.Elements.Add(TileItemElement21)
        Me.TileItem4.FrameAnimationInterval = 4000
        TileItemElement22.Image = CType(resources.GetObject("TileItemElement22.Image"), System.Drawing.Image)
        TileItemElement22.Text = "<b>SEGMENTACION"
        TileItemFrame5.Elements.Add(TileItemElement22)
        TileItemFrame5.Image = CType(resources.GetObject("TileItemFrame5.Image"), System.Drawing.Image)
        TileItemElement23.Text = "<b>SEGMENTACION"
        TileItemElement24.Text = "<br><br>Segmentación automática"
        TileItemElement26.Text = "No hay versiones pendientes de asignar"
        TileItemFrame6.Elements.Add(TileItemElement23)
        TileItemFrame6.Elements.Add(TileItemElement24)
        TileItemFrame6.Elements.Add(TileItemElement25)
        TileItemFrame6.Elements.Add(TileItemElement26)
        Me.TileItem4.Frames.Add(TileItemFrame5)
        Me.TileItem4.Frames.Add(TileItemFrame6)
        Me.TileItem4.Name = "TileItem4"
        '
        'TileItem5
        '
        Me.TileItem5.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem5.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement27.Image = CType(resources.GetObject("TileItemElement27.Image"), System.Drawing.Image)
        TileItemElement27.Text = "<b>VISUALIZADOR"
        TileItemElement28.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopLeft
        TileItemElement29.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement30.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomLeft
        Me.TileItem5.Elements.Add(TileItemElement27)
        Me.TileItem5.Elements.Add(TileItemElement28)
        Me.TileItem5.Elements.Add(TileItemElement29)
        Me.TileItem5.Elements.Add(TileItemElement30)
        Me.TileItem5.Name = "TileItem5"
        '
        'TileItem6
        '
        Me.TileItem6.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TileItem6.AppearanceItem.Normal.Options.UseFont = True
        TileItemElement31.Image = CType(resources.GetObject("TileItemElement31.Image"), System.Drawing.Image)
        TileItemElement31.Text = "<b>OPCIONES"
        Me.TileItem6.Elements.Add(TileItemElement31)
        Me.TileItem6.Name = "TileItem6"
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
        'TxtUsuario
        '
        Me.TxtUsuario.Appearance.Font = New System.Drawing.Font("Calibri", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUsuario.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.TxtUsuario.Appearance.Options.UseFont = True
        Me.TxtUsuario.Appearance.Options.UseForeColor = True
        Me.TxtUsuario.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TxtUsuario.Location = New System.Drawing.Point(12, 46)
        Me.TxtUsuario.Name = "TxtUsuario"
        Me.TxtUsuario.Size = New System.Drawing.Size(154, 23)
        Me.TxtUsuario.TabIndex = 99
        Me.TxtUsuario.Text = "Nombre de Usuario"
        Me.TxtUsuario.Visible = False
        '
        'TileNavPane1
        '
        Me.TileNavPane1.AllowGlyphSkinning = True
        Me.TileNavPane1.Buttons.Add(Me.NavBtnMantRed)
        Me.TileNavPane1.Buttons.Add(Me.NavCatDesRed)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnMapas)
        Me.TileNavPane1.Buttons.Add(Me.NavBtnVisualizador)
        Me.TileNavPane1.DefaultCategory.Name = "TileNavCategory1"
        Me.TileNavPane1.DefaultCategory.OwnerCollection = Nothing
        Me.TileNavPane1.DefaultCategory.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        Me.TileNavPane1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TileNavPane1.Location = New System.Drawing.Point(0, 0)
        Me.TileNavPane1.LookAndFeel.SkinName = "Office 2013"
        Me.TileNavPane1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TileNavPane1.Name = "TileNavPane1"
        Me.TileNavPane1.Size = New System.Drawing.Size(588, 40)
        Me.TileNavPane1.TabIndex = 105
        Me.TileNavPane1.Text = "TileNavPane1"
        '
        'NavBtnMantRed
        '
        Me.NavBtnMantRed.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavBtnMantRed.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnMantRed.Caption = "Mant. Red"
        Me.NavBtnMantRed.Glyph = CType(resources.GetObject("NavBtnMantRed.Glyph"), System.Drawing.Image)
        Me.NavBtnMantRed.Name = "NavBtnMantRed"
        '
        'NavCatDesRed
        '
        Me.NavCatDesRed.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavCatDesRed.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavCatDesRed.Caption = "Desarrollo Red"
        Me.NavCatDesRed.Glyph = CType(resources.GetObject("NavCatDesRed.Glyph"), System.Drawing.Image)
        Me.NavCatDesRed.Items.AddRange(New DevExpress.XtraBars.Navigation.TileNavItem() {Me.DesarrolloVentas, Me.DesarrolloAnalisis})
        Me.NavCatDesRed.Name = "NavCatDesRed"
        Me.NavCatDesRed.OwnerCollection = Nothing
        Me.NavCatDesRed.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        '
        'DesarrolloVentas
        '
        Me.DesarrolloVentas.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DesarrolloVentas.Caption = "Ventas"
        Me.DesarrolloVentas.Glyph = CType(resources.GetObject("DesarrolloVentas.Glyph"), System.Drawing.Image)
        Me.DesarrolloVentas.Name = "DesarrolloVentas"
        Me.DesarrolloVentas.OwnerCollection = Me.NavCatDesRed.Items
        Me.DesarrolloVentas.SubItems.AddRange(New DevExpress.XtraBars.Navigation.TileNavSubItem() {Me.VentasCoberturas, Me.VentasInvasiones, Me.VentasCompetencia})
        Me.DesarrolloVentas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DesarrolloVentas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement35.Image = CType(resources.GetObject("TileItemElement35.Image"), System.Drawing.Image)
        TileItemElement35.Text = "Ventas"
        Me.DesarrolloVentas.Tile.Elements.Add(TileItemElement35)
        Me.DesarrolloVentas.Tile.Name = "TileNavItem1"
        '
        'VentasCoberturas
        '
        Me.VentasCoberturas.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.VentasCoberturas.Caption = "Coberturas"
        Me.VentasCoberturas.Name = "VentasCoberturas"
        Me.VentasCoberturas.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.VentasCoberturas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement32.Image = CType(resources.GetObject("TileItemElement32.Image"), System.Drawing.Image)
        TileItemElement32.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement32.ImageToTextAlignment = DevExpress.XtraEditors.TileControlImageToTextAlignment.None
        TileItemElement32.Text = "Coberturas"
        TileItemElement32.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleRight
        Me.VentasCoberturas.Tile.Elements.Add(TileItemElement32)
        Me.VentasCoberturas.Tile.Name = "TileBarItem1"
        '
        'VentasInvasiones
        '
        Me.VentasInvasiones.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.VentasInvasiones.Caption = "Invasiones"
        Me.VentasInvasiones.Name = "VentasInvasiones"
        Me.VentasInvasiones.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.VentasInvasiones.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement33.Image = CType(resources.GetObject("TileItemElement33.Image"), System.Drawing.Image)
        TileItemElement33.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement33.Text = "Invasiones"
        TileItemElement33.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleRight
        Me.VentasInvasiones.Tile.Elements.Add(TileItemElement33)
        Me.VentasInvasiones.Tile.Name = "TileBarItem3"
        '
        'VentasCompetencia
        '
        Me.VentasCompetencia.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.VentasCompetencia.Caption = "Competencia"
        Me.VentasCompetencia.Name = "VentasCompetencia"
        Me.VentasCompetencia.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement34.Image = CType(resources.GetObject("TileItemElement34.Image"), System.Drawing.Image)
        TileItemElement34.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement34.ImageToTextAlignment = DevExpress.XtraEditors.TileControlImageToTextAlignment.None
        TileItemElement34.Text = "Competencia"
        TileItemElement34.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleRight
        Me.VentasCompetencia.Tile.Elements.Add(TileItemElement34)
        Me.VentasCompetencia.Tile.Name = "TileBarItem4"
        '
        'VentasMapas
        '
        Me.VentasMapas.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.VentasMapas.Caption = "Mapas"
        Me.VentasMapas.Enabled = False
        Me.VentasMapas.Name = "VentasMapas"
        Me.VentasMapas.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement37.Image = CType(resources.GetObject("TileItemElement37.Image"), System.Drawing.Image)
        TileItemElement37.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleLeft
        TileItemElement37.ImageToTextAlignment = DevExpress.XtraEditors.TileControlImageToTextAlignment.None
        TileItemElement37.Text = "Mapas"
        TileItemElement37.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleRight
        Me.VentasMapas.Tile.Elements.Add(TileItemElement37)
        Me.VentasMapas.Tile.Name = "TileBarItem5"
        Me.VentasMapas.Visible = False
        '
        'DesarrolloAnalisis
        '
        Me.DesarrolloAnalisis.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DesarrolloAnalisis.Caption = "Análisis"
        Me.DesarrolloAnalisis.Glyph = CType(resources.GetObject("DesarrolloAnalisis.Glyph"), System.Drawing.Image)
        Me.DesarrolloAnalisis.Name = "DesarrolloAnalisis"
        Me.DesarrolloAnalisis.OwnerCollection = Me.NavCatDesRed.Items
        Me.DesarrolloAnalisis.Tile.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.DesarrolloAnalisis.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement36.Image = CType(resources.GetObject("TileItemElement36.Image"), System.Drawing.Image)
        TileItemElement36.Text = "Análisis"
        Me.DesarrolloAnalisis.Tile.Elements.Add(TileItemElement36)
        Me.DesarrolloAnalisis.Tile.Name = "TileBarItem2"
        '
        'NavBtnMapas
        '
        Me.NavBtnMapas.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Left
        Me.NavBtnMapas.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnMapas.Caption = "Mapas"
        Me.NavBtnMapas.Glyph = CType(resources.GetObject("NavBtnMapas.Glyph"), System.Drawing.Image)
        Me.NavBtnMapas.Name = "NavBtnMapas"
        '
        'NavBtnVisualizador
        '
        Me.NavBtnVisualizador.Alignment = DevExpress.XtraBars.Navigation.NavButtonAlignment.Right
        Me.NavBtnVisualizador.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.NavBtnVisualizador.Caption = "Visualizador"
        Me.NavBtnVisualizador.Glyph = CType(resources.GetObject("NavBtnVisualizador.Glyph"), System.Drawing.Image)
        Me.NavBtnVisualizador.Name = "NavBtnVisualizador"
        '
        'TileNavSubItem5
        '
        Me.TileNavSubItem5.Caption = "TileNavSubItem5"
        Me.TileNavSubItem5.Name = "TileNavSubItem5"
        Me.TileNavSubItem5.Tile.DropDownOptions.BeakColor = System.Drawing.Color.Empty
        TileItemElement38.Text = "TileNavSubItem5"
        Me.TileNavSubItem5.Tile.Elements.Add(TileItemElement38)
        '
        'NewLogo
        '
        Me.NewLogo.Image = CType(resources.GetObject("NewLogo.Image"), System.Drawing.Image)
        Me.NewLogo.Location = New System.Drawing.Point(12, 59)
        Me.NewLogo.Name = "NewLogo"
        Me.NewLogo.Size = New System.Drawing.Size(562, 196)
        Me.NewLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.NewLogo.TabIndex = 108
        Me.NewLogo.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(0, 267)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(600, 61)
        Me.PictureBox3.TabIndex = 107
        Me.PictureBox3.TabStop = False
        '
        'frmPassCoberturas
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 327)
        Me.Controls.Add(Me.TxtUsuario)
        Me.Controls.Add(Me.NewLogo)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.TileNavPane1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPassCoberturas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.TileNavPane1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NewLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents BgW As System.ComponentModel.BackgroundWorker
    Friend WithEvents m_SkinPopup As Nevron.UI.WinForm.Controls.NPopupNotify
    Friend WithEvents MyAlert As DevExpress.XtraBars.Alerter.AlertControl
    Friend WithEvents Imagenes32 As ImageList
    Friend WithEvents TileGroup1 As DevExpress.XtraEditors.TileGroup
    Friend WithEvents TileItem1 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem3 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem4 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem5 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem6 As DevExpress.XtraEditors.TileItem
    Friend WithEvents Timer2 As Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents TxtUsuario As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents NavBtnMantRed As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents NavCatDesRed As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents NavBtnMapas As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents NavBtnVisualizador As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents VentasInvasiones As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents TileNavSubItem5 As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents VentasCoberturas As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents NewLogo As PictureBox
    Friend WithEvents VentasMapas As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents DesarrolloAnalisis As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents VentasCompetencia As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents DesarrolloVentas As DevExpress.XtraBars.Navigation.TileNavItem
End Class
