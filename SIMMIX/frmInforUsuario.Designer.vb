<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInforUsuario
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInforUsuario))
        Me.GbUsuario = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txUserId = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txProducto = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txBBDD = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txEmpresa = New DevExpress.XtraEditors.TextEdit()
        Me.BtnUpdateUsuario = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.TxApellidos = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl9 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.TxNombre = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl6 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.txEmail = New DevExpress.XtraEditors.TextEdit()
        Me.GbPermisos = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl13 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.TxCanales = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl15 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.txMapasProv = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl25 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.txIEmail = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl24 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.txMappoint = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl26 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.txExpExcelSinFormato = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl10 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txNivelDatos = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl27 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.txExpExcelPestañas = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl11 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txNivelTerritorio = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl28 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.txExpExcel = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl12 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txEficiencia = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl29 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.txOpenCloseReport = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl30 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl29 = New DevExpress.XtraEditors.LabelControl()
        Me.txIndices = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl31 = New DevExpress.XtraEditors.GroupControl()
        Me.Graficos = New DevExpress.XtraEditors.LabelControl()
        Me.txGraficos = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl14 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.txPrecios = New DevExpress.XtraEditors.TextEdit()
        Me.GbRed = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl7 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbProvincia = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GroupControl18 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.txAdminRed = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl19 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.txTipoRed = New DevExpress.XtraEditors.TextEdit()
        Me.GbSegmentacion = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl17 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.CmbMercado = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GroupControl8 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txAdminSegmentacion = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl16 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.txTipoSegmentacion = New DevExpress.XtraEditors.TextEdit()
        Me.GbFechas = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl21 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.txHasta = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl22 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.txDesde = New DevExpress.XtraEditors.TextEdit()
        Me.GroupControl23 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.txTipoActualizacion = New DevExpress.XtraEditors.TextEdit()
        Me.GCCarpetaInst = New DevExpress.XtraEditors.GroupControl()
        Me.txtCarpetaInstalacion = New DevExpress.XtraEditors.TextEdit()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.Icono = New System.Windows.Forms.PictureBox()
        CType(Me.GbUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbUsuario.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.txUserId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.txProducto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.txBBDD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txEmpresa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.TxApellidos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl9.SuspendLayout()
        CType(Me.TxNombre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl6.SuspendLayout()
        CType(Me.txEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GbPermisos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbPermisos.SuspendLayout()
        CType(Me.GroupControl13, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl13.SuspendLayout()
        CType(Me.TxCanales.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl15.SuspendLayout()
        CType(Me.txMapasProv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl25, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl25.SuspendLayout()
        CType(Me.txIEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl24.SuspendLayout()
        CType(Me.txMappoint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl26, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl26.SuspendLayout()
        CType(Me.txExpExcelSinFormato.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl10.SuspendLayout()
        CType(Me.txNivelDatos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl27, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl27.SuspendLayout()
        CType(Me.txExpExcelPestañas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl11.SuspendLayout()
        CType(Me.txNivelTerritorio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl28, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl28.SuspendLayout()
        CType(Me.txExpExcel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl12.SuspendLayout()
        CType(Me.txEficiencia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl29, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl29.SuspendLayout()
        CType(Me.txOpenCloseReport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl30, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl30.SuspendLayout()
        CType(Me.txIndices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl31, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl31.SuspendLayout()
        CType(Me.txGraficos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl14.SuspendLayout()
        CType(Me.txPrecios.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GbRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbRed.SuspendLayout()
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl7.SuspendLayout()
        CType(Me.cmbProvincia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl18.SuspendLayout()
        CType(Me.txAdminRed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl19, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl19.SuspendLayout()
        CType(Me.txTipoRed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GbSegmentacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbSegmentacion.SuspendLayout()
        CType(Me.GroupControl17, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl17.SuspendLayout()
        CType(Me.CmbMercado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl8.SuspendLayout()
        CType(Me.txAdminSegmentacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl16.SuspendLayout()
        CType(Me.txTipoSegmentacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GbFechas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbFechas.SuspendLayout()
        CType(Me.GroupControl21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl21.SuspendLayout()
        CType(Me.txHasta.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl22.SuspendLayout()
        CType(Me.txDesde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl23.SuspendLayout()
        CType(Me.txTipoActualizacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GCCarpetaInst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GCCarpetaInst.SuspendLayout()
        CType(Me.txtCarpetaInstalacion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Icono, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GbUsuario
        '
        Me.GbUsuario.AllowGlyphSkinning = True
        Me.GbUsuario.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GbUsuario.AppearanceCaption.Options.UseFont = True
        Me.GbUsuario.CaptionImage = CType(resources.GetObject("GbUsuario.CaptionImage"), System.Drawing.Image)
        Me.GbUsuario.Controls.Add(Me.GroupControl4)
        Me.GbUsuario.Controls.Add(Me.GroupControl3)
        Me.GbUsuario.Controls.Add(Me.GroupControl5)
        Me.GbUsuario.Controls.Add(Me.GroupControl2)
        Me.GbUsuario.Controls.Add(Me.BtnUpdateUsuario)
        Me.GbUsuario.Controls.Add(Me.GroupControl1)
        Me.GbUsuario.Controls.Add(Me.GroupControl9)
        Me.GbUsuario.Controls.Add(Me.GroupControl6)
        Me.GbUsuario.Location = New System.Drawing.Point(15, 16)
        Me.GbUsuario.Name = "GbUsuario"
        Me.GbUsuario.Size = New System.Drawing.Size(313, 257)
        Me.GbUsuario.TabIndex = 0
        Me.GbUsuario.Text = "Datos de usuario"
        '
        'GroupControl4
        '
        Me.GroupControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl4.Controls.Add(Me.LabelControl4)
        Me.GroupControl4.Controls.Add(Me.txUserId)
        Me.GroupControl4.Location = New System.Drawing.Point(6, 222)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.ShowCaption = False
        Me.GroupControl4.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl4.TabIndex = 80
        Me.GroupControl4.Text = "Nombre"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl4.TabIndex = 1
        Me.LabelControl4.Text = "User ID:"
        '
        'txUserId
        '
        Me.txUserId.Location = New System.Drawing.Point(64, 3)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txUserId.Properties.ReadOnly = True
        Me.txUserId.Size = New System.Drawing.Size(231, 20)
        Me.txUserId.TabIndex = 0
        '
        'GroupControl3
        '
        Me.GroupControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl3.Controls.Add(Me.LabelControl3)
        Me.GroupControl3.Controls.Add(Me.txProducto)
        Me.GroupControl3.Location = New System.Drawing.Point(6, 164)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        Me.GroupControl3.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl3.TabIndex = 78
        Me.GroupControl3.Text = "Nombre"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(47, 13)
        Me.LabelControl3.TabIndex = 1
        Me.LabelControl3.Text = "Producto:"
        '
        'txProducto
        '
        Me.txProducto.Location = New System.Drawing.Point(64, 3)
        Me.txProducto.Name = "txProducto"
        Me.txProducto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txProducto.Properties.ReadOnly = True
        Me.txProducto.Size = New System.Drawing.Size(231, 20)
        Me.txProducto.TabIndex = 0
        '
        'GroupControl5
        '
        Me.GroupControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl5.Controls.Add(Me.LabelControl5)
        Me.GroupControl5.Controls.Add(Me.txBBDD)
        Me.GroupControl5.Location = New System.Drawing.Point(6, 193)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.ShowCaption = False
        Me.GroupControl5.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl5.TabIndex = 79
        Me.GroupControl5.Text = "Nombre"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(58, 13)
        Me.LabelControl5.TabIndex = 1
        Me.LabelControl5.Text = "Base Datos:"
        '
        'txBBDD
        '
        Me.txBBDD.Location = New System.Drawing.Point(64, 3)
        Me.txBBDD.Name = "txBBDD"
        Me.txBBDD.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txBBDD.Properties.ReadOnly = True
        Me.txBBDD.Size = New System.Drawing.Size(231, 20)
        Me.txBBDD.TabIndex = 0
        '
        'GroupControl2
        '
        Me.GroupControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl2.Controls.Add(Me.LabelControl1)
        Me.GroupControl2.Controls.Add(Me.txEmpresa)
        Me.GroupControl2.Location = New System.Drawing.Point(6, 135)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        Me.GroupControl2.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl2.TabIndex = 78
        Me.GroupControl2.Text = "Nombre"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Empresa:"
        '
        'txEmpresa
        '
        Me.txEmpresa.Location = New System.Drawing.Point(64, 3)
        Me.txEmpresa.Name = "txEmpresa"
        Me.txEmpresa.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txEmpresa.Properties.ReadOnly = True
        Me.txEmpresa.Size = New System.Drawing.Size(231, 20)
        Me.txEmpresa.TabIndex = 0
        '
        'BtnUpdateUsuario
        '
        Me.BtnUpdateUsuario.Appearance.Options.UseTextOptions = True
        Me.BtnUpdateUsuario.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.BtnUpdateUsuario.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.BtnUpdateUsuario.Location = New System.Drawing.Point(279, 42)
        Me.BtnUpdateUsuario.Name = "BtnUpdateUsuario"
        Me.BtnUpdateUsuario.Size = New System.Drawing.Size(25, 90)
        Me.BtnUpdateUsuario.TabIndex = 5
        Me.BtnUpdateUsuario.Text = "Ok"
        '
        'GroupControl1
        '
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.TxApellidos)
        Me.GroupControl1.Location = New System.Drawing.Point(6, 73)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(268, 25)
        Me.GroupControl1.TabIndex = 3
        Me.GroupControl1.Text = "Nombre"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(46, 13)
        Me.LabelControl2.TabIndex = 1
        Me.LabelControl2.Text = "Apellidos:"
        '
        'TxApellidos
        '
        Me.TxApellidos.Location = New System.Drawing.Point(64, 3)
        Me.TxApellidos.Name = "TxApellidos"
        Me.TxApellidos.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.TxApellidos.Properties.Appearance.Options.UseBackColor = True
        Me.TxApellidos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.TxApellidos.Size = New System.Drawing.Size(199, 20)
        Me.TxApellidos.TabIndex = 0
        '
        'GroupControl9
        '
        Me.GroupControl9.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl9.Controls.Add(Me.LabelControl9)
        Me.GroupControl9.Controls.Add(Me.TxNombre)
        Me.GroupControl9.Location = New System.Drawing.Point(6, 42)
        Me.GroupControl9.Name = "GroupControl9"
        Me.GroupControl9.ShowCaption = False
        Me.GroupControl9.Size = New System.Drawing.Size(268, 25)
        Me.GroupControl9.TabIndex = 2
        Me.GroupControl9.Text = "Nombre"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(41, 13)
        Me.LabelControl9.TabIndex = 1
        Me.LabelControl9.Text = "Nombre:"
        '
        'TxNombre
        '
        Me.TxNombre.Location = New System.Drawing.Point(64, 3)
        Me.TxNombre.Name = "TxNombre"
        Me.TxNombre.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.TxNombre.Properties.Appearance.Options.UseBackColor = True
        Me.TxNombre.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.TxNombre.Size = New System.Drawing.Size(199, 20)
        Me.TxNombre.TabIndex = 0
        '
        'GroupControl6
        '
        Me.GroupControl6.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl6.Controls.Add(Me.LabelControl12)
        Me.GroupControl6.Controls.Add(Me.txEmail)
        Me.GroupControl6.Location = New System.Drawing.Point(6, 104)
        Me.GroupControl6.Name = "GroupControl6"
        Me.GroupControl6.ShowCaption = False
        Me.GroupControl6.Size = New System.Drawing.Size(268, 25)
        Me.GroupControl6.TabIndex = 4
        Me.GroupControl6.Text = "Nombre"
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl12.TabIndex = 1
        Me.LabelControl12.Text = "Email:"
        '
        'txEmail
        '
        Me.txEmail.Location = New System.Drawing.Point(64, 3)
        Me.txEmail.Name = "txEmail"
        Me.txEmail.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txEmail.Properties.Appearance.Options.UseBackColor = True
        Me.txEmail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txEmail.Size = New System.Drawing.Size(199, 20)
        Me.txEmail.TabIndex = 0
        '
        'GbPermisos
        '
        Me.GbPermisos.AllowGlyphSkinning = True
        Me.GbPermisos.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GbPermisos.AppearanceCaption.Options.UseFont = True
        Me.GbPermisos.CaptionImage = CType(resources.GetObject("GbPermisos.CaptionImage"), System.Drawing.Image)
        Me.GbPermisos.Controls.Add(Me.GroupControl13)
        Me.GbPermisos.Controls.Add(Me.GroupControl15)
        Me.GbPermisos.Controls.Add(Me.GroupControl25)
        Me.GbPermisos.Controls.Add(Me.GroupControl24)
        Me.GbPermisos.Controls.Add(Me.GroupControl26)
        Me.GbPermisos.Controls.Add(Me.GroupControl10)
        Me.GbPermisos.Controls.Add(Me.GroupControl27)
        Me.GbPermisos.Controls.Add(Me.GroupControl11)
        Me.GbPermisos.Controls.Add(Me.GroupControl28)
        Me.GbPermisos.Controls.Add(Me.GroupControl12)
        Me.GbPermisos.Controls.Add(Me.GroupControl29)
        Me.GbPermisos.Controls.Add(Me.GroupControl30)
        Me.GbPermisos.Controls.Add(Me.GroupControl31)
        Me.GbPermisos.Controls.Add(Me.GroupControl14)
        Me.GbPermisos.Location = New System.Drawing.Point(15, 279)
        Me.GbPermisos.Name = "GbPermisos"
        Me.GbPermisos.Size = New System.Drawing.Size(313, 267)
        Me.GbPermisos.TabIndex = 1
        Me.GbPermisos.Text = "Permisos de usuario"
        '
        'GroupControl13
        '
        Me.GroupControl13.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl13.Controls.Add(Me.LabelControl11)
        Me.GroupControl13.Controls.Add(Me.TxCanales)
        Me.GroupControl13.Location = New System.Drawing.Point(5, 162)
        Me.GroupControl13.Name = "GroupControl13"
        Me.GroupControl13.ShowCaption = False
        Me.GroupControl13.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl13.TabIndex = 89
        Me.GroupControl13.Text = "Nombre"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(42, 13)
        Me.LabelControl11.TabIndex = 1
        Me.LabelControl11.Text = "Canales:"
        '
        'TxCanales
        '
        Me.TxCanales.Location = New System.Drawing.Point(64, 3)
        Me.TxCanales.Name = "TxCanales"
        Me.TxCanales.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.TxCanales.Properties.ReadOnly = True
        Me.TxCanales.Size = New System.Drawing.Size(93, 20)
        Me.TxCanales.TabIndex = 0
        '
        'GroupControl15
        '
        Me.GroupControl15.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl15.Controls.Add(Me.LabelControl14)
        Me.GroupControl15.Controls.Add(Me.txMapasProv)
        Me.GroupControl15.Location = New System.Drawing.Point(5, 192)
        Me.GroupControl15.Name = "GroupControl15"
        Me.GroupControl15.ShowCaption = False
        Me.GroupControl15.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl15.TabIndex = 90
        Me.GroupControl15.Text = "Nombre"
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(35, 13)
        Me.LabelControl14.TabIndex = 1
        Me.LabelControl14.Text = "Mapas:"
        '
        'txMapasProv
        '
        Me.txMapasProv.Location = New System.Drawing.Point(64, 3)
        Me.txMapasProv.Name = "txMapasProv"
        Me.txMapasProv.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txMapasProv.Properties.ReadOnly = True
        Me.txMapasProv.Size = New System.Drawing.Size(93, 20)
        Me.txMapasProv.TabIndex = 0
        '
        'GroupControl25
        '
        Me.GroupControl25.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl25.Controls.Add(Me.LabelControl24)
        Me.GroupControl25.Controls.Add(Me.txIEmail)
        Me.GroupControl25.Location = New System.Drawing.Point(177, 222)
        Me.GroupControl25.Name = "GroupControl25"
        Me.GroupControl25.ShowCaption = False
        Me.GroupControl25.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl25.TabIndex = 87
        Me.GroupControl25.Text = "Nombre"
        '
        'LabelControl24
        '
        Me.LabelControl24.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(39, 13)
        Me.LabelControl24.TabIndex = 1
        Me.LabelControl24.Text = "I. Email:"
        '
        'txIEmail
        '
        Me.txIEmail.Location = New System.Drawing.Point(64, 3)
        Me.txIEmail.Name = "txIEmail"
        Me.txIEmail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txIEmail.Properties.ReadOnly = True
        Me.txIEmail.Size = New System.Drawing.Size(59, 20)
        Me.txIEmail.TabIndex = 0
        '
        'GroupControl24
        '
        Me.GroupControl24.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl24.Controls.Add(Me.LabelControl23)
        Me.GroupControl24.Controls.Add(Me.txMappoint)
        Me.GroupControl24.Location = New System.Drawing.Point(5, 222)
        Me.GroupControl24.Name = "GroupControl24"
        Me.GroupControl24.ShowCaption = False
        Me.GroupControl24.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl24.TabIndex = 80
        Me.GroupControl24.Text = "Nombre"
        '
        'LabelControl23
        '
        Me.LabelControl23.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl23.TabIndex = 1
        Me.LabelControl23.Text = "Mappoint:"
        '
        'txMappoint
        '
        Me.txMappoint.Location = New System.Drawing.Point(64, 3)
        Me.txMappoint.Name = "txMappoint"
        Me.txMappoint.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txMappoint.Properties.ReadOnly = True
        Me.txMappoint.Size = New System.Drawing.Size(93, 20)
        Me.txMappoint.TabIndex = 0
        '
        'GroupControl26
        '
        Me.GroupControl26.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl26.Controls.Add(Me.LabelControl25)
        Me.GroupControl26.Controls.Add(Me.txExpExcelSinFormato)
        Me.GroupControl26.Location = New System.Drawing.Point(177, 162)
        Me.GroupControl26.Name = "GroupControl26"
        Me.GroupControl26.ShowCaption = False
        Me.GroupControl26.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl26.TabIndex = 84
        Me.GroupControl26.Text = "Nombre"
        '
        'LabelControl25
        '
        Me.LabelControl25.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(53, 13)
        Me.LabelControl25.TabIndex = 1
        Me.LabelControl25.Text = "I. Excel F.:"
        '
        'txExpExcelSinFormato
        '
        Me.txExpExcelSinFormato.Location = New System.Drawing.Point(64, 3)
        Me.txExpExcelSinFormato.Name = "txExpExcelSinFormato"
        Me.txExpExcelSinFormato.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txExpExcelSinFormato.Properties.ReadOnly = True
        Me.txExpExcelSinFormato.Size = New System.Drawing.Size(59, 20)
        Me.txExpExcelSinFormato.TabIndex = 0
        '
        'GroupControl10
        '
        Me.GroupControl10.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl10.Controls.Add(Me.LabelControl7)
        Me.GroupControl10.Controls.Add(Me.txNivelDatos)
        Me.GroupControl10.Location = New System.Drawing.Point(5, 72)
        Me.GroupControl10.Name = "GroupControl10"
        Me.GroupControl10.ShowCaption = False
        Me.GroupControl10.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl10.TabIndex = 78
        Me.GroupControl10.Text = "Nombre"
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl7.TabIndex = 1
        Me.LabelControl7.Text = "Nivel datos:"
        '
        'txNivelDatos
        '
        Me.txNivelDatos.Location = New System.Drawing.Point(64, 3)
        Me.txNivelDatos.Name = "txNivelDatos"
        Me.txNivelDatos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txNivelDatos.Properties.ReadOnly = True
        Me.txNivelDatos.Size = New System.Drawing.Size(93, 20)
        Me.txNivelDatos.TabIndex = 0
        '
        'GroupControl27
        '
        Me.GroupControl27.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl27.Controls.Add(Me.LabelControl26)
        Me.GroupControl27.Controls.Add(Me.txExpExcelPestañas)
        Me.GroupControl27.Location = New System.Drawing.Point(177, 192)
        Me.GroupControl27.Name = "GroupControl27"
        Me.GroupControl27.ShowCaption = False
        Me.GroupControl27.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl27.TabIndex = 85
        Me.GroupControl27.Text = "Nombre"
        '
        'LabelControl26
        '
        Me.LabelControl26.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(53, 13)
        Me.LabelControl26.TabIndex = 1
        Me.LabelControl26.Text = "I. Excel P.:"
        '
        'txExpExcelPestañas
        '
        Me.txExpExcelPestañas.Location = New System.Drawing.Point(64, 3)
        Me.txExpExcelPestañas.Name = "txExpExcelPestañas"
        Me.txExpExcelPestañas.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txExpExcelPestañas.Properties.ReadOnly = True
        Me.txExpExcelPestañas.Size = New System.Drawing.Size(59, 20)
        Me.txExpExcelPestañas.TabIndex = 0
        '
        'GroupControl11
        '
        Me.GroupControl11.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl11.Controls.Add(Me.LabelControl8)
        Me.GroupControl11.Controls.Add(Me.txNivelTerritorio)
        Me.GroupControl11.Location = New System.Drawing.Point(5, 102)
        Me.GroupControl11.Name = "GroupControl11"
        Me.GroupControl11.ShowCaption = False
        Me.GroupControl11.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl11.TabIndex = 79
        Me.GroupControl11.Text = "Nombre"
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl8.TabIndex = 1
        Me.LabelControl8.Text = "Nivel terr.:"
        '
        'txNivelTerritorio
        '
        Me.txNivelTerritorio.Location = New System.Drawing.Point(64, 3)
        Me.txNivelTerritorio.Name = "txNivelTerritorio"
        Me.txNivelTerritorio.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txNivelTerritorio.Properties.ReadOnly = True
        Me.txNivelTerritorio.Size = New System.Drawing.Size(93, 20)
        Me.txNivelTerritorio.TabIndex = 0
        '
        'GroupControl28
        '
        Me.GroupControl28.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl28.Controls.Add(Me.LabelControl27)
        Me.GroupControl28.Controls.Add(Me.txExpExcel)
        Me.GroupControl28.Location = New System.Drawing.Point(177, 132)
        Me.GroupControl28.Name = "GroupControl28"
        Me.GroupControl28.ShowCaption = False
        Me.GroupControl28.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl28.TabIndex = 83
        Me.GroupControl28.Text = "Nombre"
        '
        'LabelControl27
        '
        Me.LabelControl27.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(40, 13)
        Me.LabelControl27.TabIndex = 1
        Me.LabelControl27.Text = "I. Excel:"
        '
        'txExpExcel
        '
        Me.txExpExcel.Location = New System.Drawing.Point(64, 3)
        Me.txExpExcel.Name = "txExpExcel"
        Me.txExpExcel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txExpExcel.Properties.ReadOnly = True
        Me.txExpExcel.Size = New System.Drawing.Size(59, 20)
        Me.txExpExcel.TabIndex = 0
        '
        'GroupControl12
        '
        Me.GroupControl12.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl12.Controls.Add(Me.LabelControl10)
        Me.GroupControl12.Controls.Add(Me.txEficiencia)
        Me.GroupControl12.Location = New System.Drawing.Point(5, 132)
        Me.GroupControl12.Name = "GroupControl12"
        Me.GroupControl12.ShowCaption = False
        Me.GroupControl12.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl12.TabIndex = 78
        Me.GroupControl12.Text = "Nombre"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(57, 13)
        Me.LabelControl10.TabIndex = 1
        Me.LabelControl10.Text = "Efectividad:"
        '
        'txEficiencia
        '
        Me.txEficiencia.Location = New System.Drawing.Point(64, 3)
        Me.txEficiencia.Name = "txEficiencia"
        Me.txEficiencia.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txEficiencia.Properties.ReadOnly = True
        Me.txEficiencia.Size = New System.Drawing.Size(93, 20)
        Me.txEficiencia.TabIndex = 0
        '
        'GroupControl29
        '
        Me.GroupControl29.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl29.Controls.Add(Me.LabelControl28)
        Me.GroupControl29.Controls.Add(Me.txOpenCloseReport)
        Me.GroupControl29.Location = New System.Drawing.Point(177, 72)
        Me.GroupControl29.Name = "GroupControl29"
        Me.GroupControl29.ShowCaption = False
        Me.GroupControl29.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl29.TabIndex = 82
        Me.GroupControl29.Text = "I. Abrir:"
        '
        'LabelControl28
        '
        Me.LabelControl28.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl28.TabIndex = 1
        Me.LabelControl28.Text = "I. Abrir:"
        '
        'txOpenCloseReport
        '
        Me.txOpenCloseReport.Location = New System.Drawing.Point(64, 3)
        Me.txOpenCloseReport.Name = "txOpenCloseReport"
        Me.txOpenCloseReport.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txOpenCloseReport.Properties.ReadOnly = True
        Me.txOpenCloseReport.Size = New System.Drawing.Size(59, 20)
        Me.txOpenCloseReport.TabIndex = 0
        '
        'GroupControl30
        '
        Me.GroupControl30.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl30.Controls.Add(Me.LabelControl29)
        Me.GroupControl30.Controls.Add(Me.txIndices)
        Me.GroupControl30.Location = New System.Drawing.Point(177, 42)
        Me.GroupControl30.Name = "GroupControl30"
        Me.GroupControl30.ShowCaption = False
        Me.GroupControl30.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl30.TabIndex = 86
        Me.GroupControl30.Text = "Nombre"
        '
        'LabelControl29
        '
        Me.LabelControl29.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl29.Name = "LabelControl29"
        Me.LabelControl29.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl29.TabIndex = 1
        Me.LabelControl29.Text = "Indices:"
        '
        'txIndices
        '
        Me.txIndices.Location = New System.Drawing.Point(64, 3)
        Me.txIndices.Name = "txIndices"
        Me.txIndices.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txIndices.Properties.ReadOnly = True
        Me.txIndices.Size = New System.Drawing.Size(59, 20)
        Me.txIndices.TabIndex = 0
        '
        'GroupControl31
        '
        Me.GroupControl31.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl31.Controls.Add(Me.Graficos)
        Me.GroupControl31.Controls.Add(Me.txGraficos)
        Me.GroupControl31.Location = New System.Drawing.Point(177, 102)
        Me.GroupControl31.Name = "GroupControl31"
        Me.GroupControl31.ShowCaption = False
        Me.GroupControl31.Size = New System.Drawing.Size(128, 25)
        Me.GroupControl31.TabIndex = 88
        Me.GroupControl31.Text = "Nombre"
        '
        'Graficos
        '
        Me.Graficos.Location = New System.Drawing.Point(5, 6)
        Me.Graficos.Name = "Graficos"
        Me.Graficos.Size = New System.Drawing.Size(54, 13)
        Me.Graficos.TabIndex = 1
        Me.Graficos.Text = "I. Gráficos:"
        '
        'txGraficos
        '
        Me.txGraficos.Location = New System.Drawing.Point(64, 3)
        Me.txGraficos.Name = "txGraficos"
        Me.txGraficos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txGraficos.Properties.ReadOnly = True
        Me.txGraficos.Size = New System.Drawing.Size(59, 20)
        Me.txGraficos.TabIndex = 0
        '
        'GroupControl14
        '
        Me.GroupControl14.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl14.Controls.Add(Me.LabelControl13)
        Me.GroupControl14.Controls.Add(Me.txPrecios)
        Me.GroupControl14.Location = New System.Drawing.Point(5, 42)
        Me.GroupControl14.Name = "GroupControl14"
        Me.GroupControl14.ShowCaption = False
        Me.GroupControl14.Size = New System.Drawing.Size(166, 25)
        Me.GroupControl14.TabIndex = 80
        Me.GroupControl14.Text = "Nombre"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(38, 13)
        Me.LabelControl13.TabIndex = 1
        Me.LabelControl13.Text = "Precios:"
        '
        'txPrecios
        '
        Me.txPrecios.Location = New System.Drawing.Point(64, 3)
        Me.txPrecios.Name = "txPrecios"
        Me.txPrecios.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txPrecios.Properties.ReadOnly = True
        Me.txPrecios.Size = New System.Drawing.Size(93, 20)
        Me.txPrecios.TabIndex = 0
        '
        'GbRed
        '
        Me.GbRed.AllowGlyphSkinning = True
        Me.GbRed.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GbRed.AppearanceCaption.Options.UseFont = True
        Me.GbRed.CaptionImage = CType(resources.GetObject("GbRed.CaptionImage"), System.Drawing.Image)
        Me.GbRed.Controls.Add(Me.GroupControl7)
        Me.GbRed.Controls.Add(Me.GroupControl18)
        Me.GbRed.Controls.Add(Me.GroupControl19)
        Me.GbRed.Location = New System.Drawing.Point(358, 16)
        Me.GbRed.Name = "GbRed"
        Me.GbRed.Size = New System.Drawing.Size(308, 139)
        Me.GbRed.TabIndex = 2
        Me.GbRed.Text = "Red y Territorio"
        '
        'GroupControl7
        '
        Me.GroupControl7.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl7.Controls.Add(Me.LabelControl16)
        Me.GroupControl7.Controls.Add(Me.cmbProvincia)
        Me.GroupControl7.Location = New System.Drawing.Point(5, 103)
        Me.GroupControl7.Name = "GroupControl7"
        Me.GroupControl7.ShowCaption = False
        Me.GroupControl7.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl7.TabIndex = 0
        Me.GroupControl7.Text = "Nombre"
        '
        'LabelControl16
        '
        Me.LabelControl16.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(48, 13)
        Me.LabelControl16.TabIndex = 1
        Me.LabelControl16.Text = "Territorio:"
        '
        'cmbProvincia
        '
        Me.cmbProvincia.Location = New System.Drawing.Point(64, 3)
        Me.cmbProvincia.Name = "cmbProvincia"
        Me.cmbProvincia.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.cmbProvincia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProvincia.Properties.ReadOnly = True
        Me.cmbProvincia.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbProvincia.Size = New System.Drawing.Size(231, 20)
        Me.cmbProvincia.TabIndex = 0
        '
        'GroupControl18
        '
        Me.GroupControl18.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl18.Controls.Add(Me.LabelControl17)
        Me.GroupControl18.Controls.Add(Me.txAdminRed)
        Me.GroupControl18.Location = New System.Drawing.Point(5, 73)
        Me.GroupControl18.Name = "GroupControl18"
        Me.GroupControl18.ShowCaption = False
        Me.GroupControl18.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl18.TabIndex = 77
        Me.GroupControl18.Text = "Nombre"
        '
        'LabelControl17
        '
        Me.LabelControl17.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(33, 13)
        Me.LabelControl17.TabIndex = 1
        Me.LabelControl17.Text = "Admin:"
        '
        'txAdminRed
        '
        Me.txAdminRed.Location = New System.Drawing.Point(64, 3)
        Me.txAdminRed.Name = "txAdminRed"
        Me.txAdminRed.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txAdminRed.Properties.ReadOnly = True
        Me.txAdminRed.Size = New System.Drawing.Size(231, 20)
        Me.txAdminRed.TabIndex = 0
        '
        'GroupControl19
        '
        Me.GroupControl19.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl19.Controls.Add(Me.LabelControl18)
        Me.GroupControl19.Controls.Add(Me.txTipoRed)
        Me.GroupControl19.Location = New System.Drawing.Point(5, 42)
        Me.GroupControl19.Name = "GroupControl19"
        Me.GroupControl19.ShowCaption = False
        Me.GroupControl19.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl19.TabIndex = 80
        Me.GroupControl19.Text = "Nombre"
        '
        'LabelControl18
        '
        Me.LabelControl18.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl18.TabIndex = 1
        Me.LabelControl18.Text = "Tipo:"
        '
        'txTipoRed
        '
        Me.txTipoRed.Location = New System.Drawing.Point(64, 3)
        Me.txTipoRed.Name = "txTipoRed"
        Me.txTipoRed.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txTipoRed.Properties.ReadOnly = True
        Me.txTipoRed.Size = New System.Drawing.Size(231, 20)
        Me.txTipoRed.TabIndex = 0
        '
        'GbSegmentacion
        '
        Me.GbSegmentacion.AllowGlyphSkinning = True
        Me.GbSegmentacion.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GbSegmentacion.AppearanceCaption.Options.UseFont = True
        Me.GbSegmentacion.CaptionImage = CType(resources.GetObject("GbSegmentacion.CaptionImage"), System.Drawing.Image)
        Me.GbSegmentacion.Controls.Add(Me.GroupControl17)
        Me.GbSegmentacion.Controls.Add(Me.GroupControl8)
        Me.GbSegmentacion.Controls.Add(Me.GroupControl16)
        Me.GbSegmentacion.Location = New System.Drawing.Point(358, 161)
        Me.GbSegmentacion.Name = "GbSegmentacion"
        Me.GbSegmentacion.Size = New System.Drawing.Size(308, 149)
        Me.GbSegmentacion.TabIndex = 3
        Me.GbSegmentacion.Text = "Mercados y Segmentación"
        '
        'GroupControl17
        '
        Me.GroupControl17.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl17.Controls.Add(Me.LabelControl19)
        Me.GroupControl17.Controls.Add(Me.CmbMercado)
        Me.GroupControl17.Location = New System.Drawing.Point(5, 104)
        Me.GroupControl17.Name = "GroupControl17"
        Me.GroupControl17.ShowCaption = False
        Me.GroupControl17.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl17.TabIndex = 0
        Me.GroupControl17.Text = "Nombre"
        '
        'LabelControl19
        '
        Me.LabelControl19.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(50, 13)
        Me.LabelControl19.TabIndex = 1
        Me.LabelControl19.Text = "Mercados:"
        '
        'CmbMercado
        '
        Me.CmbMercado.Location = New System.Drawing.Point(64, 3)
        Me.CmbMercado.Name = "CmbMercado"
        Me.CmbMercado.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.CmbMercado.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CmbMercado.Properties.ReadOnly = True
        Me.CmbMercado.Size = New System.Drawing.Size(231, 20)
        Me.CmbMercado.TabIndex = 0
        '
        'GroupControl8
        '
        Me.GroupControl8.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl8.Controls.Add(Me.LabelControl6)
        Me.GroupControl8.Controls.Add(Me.txAdminSegmentacion)
        Me.GroupControl8.Location = New System.Drawing.Point(5, 73)
        Me.GroupControl8.Name = "GroupControl8"
        Me.GroupControl8.ShowCaption = False
        Me.GroupControl8.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl8.TabIndex = 77
        Me.GroupControl8.Text = "Nombre"
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(33, 13)
        Me.LabelControl6.TabIndex = 1
        Me.LabelControl6.Text = "Admin:"
        '
        'txAdminSegmentacion
        '
        Me.txAdminSegmentacion.Location = New System.Drawing.Point(64, 3)
        Me.txAdminSegmentacion.Name = "txAdminSegmentacion"
        Me.txAdminSegmentacion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txAdminSegmentacion.Properties.ReadOnly = True
        Me.txAdminSegmentacion.Size = New System.Drawing.Size(231, 20)
        Me.txAdminSegmentacion.TabIndex = 0
        '
        'GroupControl16
        '
        Me.GroupControl16.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl16.Controls.Add(Me.LabelControl15)
        Me.GroupControl16.Controls.Add(Me.txTipoSegmentacion)
        Me.GroupControl16.Location = New System.Drawing.Point(5, 42)
        Me.GroupControl16.Name = "GroupControl16"
        Me.GroupControl16.ShowCaption = False
        Me.GroupControl16.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl16.TabIndex = 80
        Me.GroupControl16.Text = "Nombre"
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl15.TabIndex = 1
        Me.LabelControl15.Text = "Tipo:"
        '
        'txTipoSegmentacion
        '
        Me.txTipoSegmentacion.Location = New System.Drawing.Point(64, 3)
        Me.txTipoSegmentacion.Name = "txTipoSegmentacion"
        Me.txTipoSegmentacion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txTipoSegmentacion.Properties.ReadOnly = True
        Me.txTipoSegmentacion.Size = New System.Drawing.Size(231, 20)
        Me.txTipoSegmentacion.TabIndex = 0
        '
        'GbFechas
        '
        Me.GbFechas.AllowGlyphSkinning = True
        Me.GbFechas.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GbFechas.AppearanceCaption.Options.UseFont = True
        Me.GbFechas.CaptionImage = CType(resources.GetObject("GbFechas.CaptionImage"), System.Drawing.Image)
        Me.GbFechas.Controls.Add(Me.GroupControl21)
        Me.GbFechas.Controls.Add(Me.GroupControl22)
        Me.GbFechas.Controls.Add(Me.GroupControl23)
        Me.GbFechas.Location = New System.Drawing.Point(358, 316)
        Me.GbFechas.Name = "GbFechas"
        Me.GbFechas.Size = New System.Drawing.Size(308, 144)
        Me.GbFechas.TabIndex = 4
        Me.GbFechas.Text = "Actualización y datos disponibles"
        '
        'GroupControl21
        '
        Me.GroupControl21.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl21.Controls.Add(Me.LabelControl20)
        Me.GroupControl21.Controls.Add(Me.txHasta)
        Me.GroupControl21.Location = New System.Drawing.Point(5, 104)
        Me.GroupControl21.Name = "GroupControl21"
        Me.GroupControl21.ShowCaption = False
        Me.GroupControl21.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl21.TabIndex = 82
        Me.GroupControl21.Text = "Nombre"
        '
        'LabelControl20
        '
        Me.LabelControl20.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(32, 13)
        Me.LabelControl20.TabIndex = 1
        Me.LabelControl20.Text = "Hasta:"
        '
        'txHasta
        '
        Me.txHasta.Location = New System.Drawing.Point(64, 3)
        Me.txHasta.Name = "txHasta"
        Me.txHasta.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txHasta.Properties.ReadOnly = True
        Me.txHasta.Size = New System.Drawing.Size(231, 20)
        Me.txHasta.TabIndex = 0
        '
        'GroupControl22
        '
        Me.GroupControl22.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl22.Controls.Add(Me.LabelControl21)
        Me.GroupControl22.Controls.Add(Me.txDesde)
        Me.GroupControl22.Location = New System.Drawing.Point(5, 73)
        Me.GroupControl22.Name = "GroupControl22"
        Me.GroupControl22.ShowCaption = False
        Me.GroupControl22.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl22.TabIndex = 77
        Me.GroupControl22.Text = "Nombre"
        '
        'LabelControl21
        '
        Me.LabelControl21.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(34, 13)
        Me.LabelControl21.TabIndex = 1
        Me.LabelControl21.Text = "Desde:"
        '
        'txDesde
        '
        Me.txDesde.Location = New System.Drawing.Point(64, 3)
        Me.txDesde.Name = "txDesde"
        Me.txDesde.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txDesde.Properties.ReadOnly = True
        Me.txDesde.Size = New System.Drawing.Size(231, 20)
        Me.txDesde.TabIndex = 0
        '
        'GroupControl23
        '
        Me.GroupControl23.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl23.Controls.Add(Me.LabelControl22)
        Me.GroupControl23.Controls.Add(Me.txTipoActualizacion)
        Me.GroupControl23.Location = New System.Drawing.Point(5, 42)
        Me.GroupControl23.Name = "GroupControl23"
        Me.GroupControl23.ShowCaption = False
        Me.GroupControl23.Size = New System.Drawing.Size(300, 25)
        Me.GroupControl23.TabIndex = 80
        Me.GroupControl23.Text = "Nombre"
        '
        'LabelControl22
        '
        Me.LabelControl22.Location = New System.Drawing.Point(5, 6)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(24, 13)
        Me.LabelControl22.TabIndex = 1
        Me.LabelControl22.Text = "Tipo:"
        '
        'txTipoActualizacion
        '
        Me.txTipoActualizacion.Location = New System.Drawing.Point(64, 3)
        Me.txTipoActualizacion.Name = "txTipoActualizacion"
        Me.txTipoActualizacion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txTipoActualizacion.Properties.ReadOnly = True
        Me.txTipoActualizacion.Size = New System.Drawing.Size(231, 20)
        Me.txTipoActualizacion.TabIndex = 0
        '
        'GCCarpetaInst
        '
        Me.GCCarpetaInst.AllowGlyphSkinning = True
        Me.GCCarpetaInst.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GCCarpetaInst.AppearanceCaption.Options.UseFont = True
        Me.GCCarpetaInst.Controls.Add(Me.txtCarpetaInstalacion)
        Me.GCCarpetaInst.Location = New System.Drawing.Point(15, 592)
        Me.GCCarpetaInst.Name = "GCCarpetaInst"
        Me.GCCarpetaInst.Size = New System.Drawing.Size(660, 47)
        Me.GCCarpetaInst.TabIndex = 152
        Me.GCCarpetaInst.Text = "Carpeta instalación SIMMIX  (para ocultar doble click de nuevo)"
        Me.GCCarpetaInst.Visible = False
        '
        'txtCarpetaInstalacion
        '
        Me.txtCarpetaInstalacion.Location = New System.Drawing.Point(6, 22)
        Me.txtCarpetaInstalacion.Name = "txtCarpetaInstalacion"
        Me.txtCarpetaInstalacion.Properties.Appearance.BackColor = System.Drawing.Color.Cornsilk
        Me.txtCarpetaInstalacion.Properties.Appearance.Options.UseBackColor = True
        Me.txtCarpetaInstalacion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtCarpetaInstalacion.Size = New System.Drawing.Size(649, 20)
        Me.txtCarpetaInstalacion.TabIndex = 1
        '
        'SimpleButton1
        '
        Me.SimpleButton1.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.SimpleButton1.Image = CType(resources.GetObject("SimpleButton1.Image"), System.Drawing.Image)
        Me.SimpleButton1.Location = New System.Drawing.Point(15, 552)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(236, 34)
        Me.SimpleButton1.TabIndex = 153
        Me.SimpleButton1.Text = "Cambiar contraseña de usuario"
        '
        'Icono
        '
        Me.Icono.InitialImage = Nothing
        Me.Icono.Location = New System.Drawing.Point(395, 468)
        Me.Icono.Name = "Icono"
        Me.Icono.Size = New System.Drawing.Size(225, 66)
        Me.Icono.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Icono.TabIndex = 128
        Me.Icono.TabStop = False
        '
        'frmInforUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 651)
        Me.Controls.Add(Me.Icono)
        Me.Controls.Add(Me.GbPermisos)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.GCCarpetaInst)
        Me.Controls.Add(Me.GbSegmentacion)
        Me.Controls.Add(Me.GbFechas)
        Me.Controls.Add(Me.GbRed)
        Me.Controls.Add(Me.GbUsuario)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInforUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Informacion de usuario"
        CType(Me.GbUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbUsuario.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.GroupControl4.PerformLayout()
        CType(Me.txUserId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.txProducto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        Me.GroupControl5.PerformLayout()
        CType(Me.txBBDD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.txEmpresa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.TxApellidos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl9.ResumeLayout(False)
        Me.GroupControl9.PerformLayout()
        CType(Me.TxNombre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl6.ResumeLayout(False)
        Me.GroupControl6.PerformLayout()
        CType(Me.txEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GbPermisos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbPermisos.ResumeLayout(False)
        CType(Me.GroupControl13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl13.ResumeLayout(False)
        Me.GroupControl13.PerformLayout()
        CType(Me.TxCanales.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl15.ResumeLayout(False)
        Me.GroupControl15.PerformLayout()
        CType(Me.txMapasProv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl25, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl25.ResumeLayout(False)
        Me.GroupControl25.PerformLayout()
        CType(Me.txIEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl24.ResumeLayout(False)
        Me.GroupControl24.PerformLayout()
        CType(Me.txMappoint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl26, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl26.ResumeLayout(False)
        Me.GroupControl26.PerformLayout()
        CType(Me.txExpExcelSinFormato.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl10.ResumeLayout(False)
        Me.GroupControl10.PerformLayout()
        CType(Me.txNivelDatos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl27, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl27.ResumeLayout(False)
        Me.GroupControl27.PerformLayout()
        CType(Me.txExpExcelPestañas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl11.ResumeLayout(False)
        Me.GroupControl11.PerformLayout()
        CType(Me.txNivelTerritorio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl28, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl28.ResumeLayout(False)
        Me.GroupControl28.PerformLayout()
        CType(Me.txExpExcel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl12.ResumeLayout(False)
        Me.GroupControl12.PerformLayout()
        CType(Me.txEficiencia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl29, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl29.ResumeLayout(False)
        Me.GroupControl29.PerformLayout()
        CType(Me.txOpenCloseReport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl30, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl30.ResumeLayout(False)
        Me.GroupControl30.PerformLayout()
        CType(Me.txIndices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl31, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl31.ResumeLayout(False)
        Me.GroupControl31.PerformLayout()
        CType(Me.txGraficos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl14.ResumeLayout(False)
        Me.GroupControl14.PerformLayout()
        CType(Me.txPrecios.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GbRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbRed.ResumeLayout(False)
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl7.ResumeLayout(False)
        Me.GroupControl7.PerformLayout()
        CType(Me.cmbProvincia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl18.ResumeLayout(False)
        Me.GroupControl18.PerformLayout()
        CType(Me.txAdminRed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl19.ResumeLayout(False)
        Me.GroupControl19.PerformLayout()
        CType(Me.txTipoRed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GbSegmentacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbSegmentacion.ResumeLayout(False)
        CType(Me.GroupControl17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl17.ResumeLayout(False)
        Me.GroupControl17.PerformLayout()
        CType(Me.CmbMercado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl8.ResumeLayout(False)
        Me.GroupControl8.PerformLayout()
        CType(Me.txAdminSegmentacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl16.ResumeLayout(False)
        Me.GroupControl16.PerformLayout()
        CType(Me.txTipoSegmentacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GbFechas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbFechas.ResumeLayout(False)
        CType(Me.GroupControl21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl21.ResumeLayout(False)
        Me.GroupControl21.PerformLayout()
        CType(Me.txHasta.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl22.ResumeLayout(False)
        Me.GroupControl22.PerformLayout()
        CType(Me.txDesde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl23.ResumeLayout(False)
        Me.GroupControl23.PerformLayout()
        CType(Me.txTipoActualizacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GCCarpetaInst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GCCarpetaInst.ResumeLayout(False)
        CType(Me.txtCarpetaInstalacion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Icono, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GbUsuario As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BtnUpdateUsuario As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxApellidos As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl9 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxNombre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl6 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txProducto As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txEmpresa As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txUserId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txBBDD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GbPermisos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl10 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txNivelDatos As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl11 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txNivelTerritorio As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl12 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txEficiencia As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl14 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txPrecios As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GbRed As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl18 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txAdminRed As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl19 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txTipoRed As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GbSegmentacion As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl8 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txAdminSegmentacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl16 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txTipoSegmentacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl7 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbProvincia As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GroupControl17 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CmbMercado As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GbFechas As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl21 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txHasta As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl22 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txDesde As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl23 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txTipoActualizacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl13 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxCanales As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl15 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txMapasProv As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl25 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txIEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl24 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txMappoint As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl26 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txExpExcelSinFormato As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl27 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txExpExcelPestañas As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl28 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txExpExcel As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl29 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txOpenCloseReport As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl30 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl29 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txIndices As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl31 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Graficos As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txGraficos As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GCCarpetaInst As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtCarpetaInstalacion As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Icono As System.Windows.Forms.PictureBox
End Class
