<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_EdTramosMapa
    Inherits DevExpress.XtraEditors.XtraUserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_EdTramosMapa))
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg9 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg8 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg7 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg6 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg5 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg4 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg3 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg2 = New DevExpress.XtraEditors.LabelControl()
        Me.LNreg1 = New DevExpress.XtraEditors.LabelControl()
        Me.rgPaletas = New DevExpress.XtraEditors.RadioGroup()
        Me.Ltramo9 = New DevExpress.XtraEditors.LabelControl()
        Me.tbH9 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD9 = New DevExpress.XtraEditors.TextEdit()
        Me.cp9 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.sbAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.sbRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.Ltramo8 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo7 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo6 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo5 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo4 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo3 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo2 = New DevExpress.XtraEditors.LabelControl()
        Me.Ltramo1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.tbH8 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD8 = New DevExpress.XtraEditors.TextEdit()
        Me.cp8 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH7 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD7 = New DevExpress.XtraEditors.TextEdit()
        Me.cp7 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH6 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD6 = New DevExpress.XtraEditors.TextEdit()
        Me.cp6 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH5 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD5 = New DevExpress.XtraEditors.TextEdit()
        Me.cp5 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH4 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD4 = New DevExpress.XtraEditors.TextEdit()
        Me.cp4 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH3 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD3 = New DevExpress.XtraEditors.TextEdit()
        Me.cp3 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH2 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD2 = New DevExpress.XtraEditors.TextEdit()
        Me.cp2 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.tbH1 = New DevExpress.XtraEditors.TextEdit()
        Me.tbD1 = New DevExpress.XtraEditors.TextEdit()
        Me.cp1 = New DevExpress.XtraEditors.ColorPickEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.UC_Paleta1 = New ListaToTramos.UC_Paleta()
        Me.btnPaleta1 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.UC_Paleta2 = New ListaToTramos.UC_Paleta()
        Me.btnPaleta2 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.UC_Paleta3 = New ListaToTramos.UC_Paleta()
        Me.btnPaleta3 = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.UC_Paleta4 = New ListaToTramos.UC_Paleta()
        Me.btnPaleta4 = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.rgPaletas.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbH1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbD1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cp1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl3.Location = New System.Drawing.Point(378, 19)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(59, 22)
        Me.LabelControl3.TabIndex = 189
        Me.LabelControl3.Text = "Registros"
        '
        'LNreg9
        '
        Me.LNreg9.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg9.Appearance.Options.UseFont = True
        Me.LNreg9.Appearance.Options.UseTextOptions = True
        Me.LNreg9.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg9.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg9.Location = New System.Drawing.Point(378, 253)
        Me.LNreg9.Name = "LNreg9"
        Me.LNreg9.Size = New System.Drawing.Size(45, 22)
        Me.LNreg9.TabIndex = 188
        Me.LNreg9.Text = "0"
        '
        'LNreg8
        '
        Me.LNreg8.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg8.Appearance.Options.UseFont = True
        Me.LNreg8.Appearance.Options.UseTextOptions = True
        Me.LNreg8.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg8.Location = New System.Drawing.Point(378, 227)
        Me.LNreg8.Name = "LNreg8"
        Me.LNreg8.Size = New System.Drawing.Size(45, 22)
        Me.LNreg8.TabIndex = 187
        Me.LNreg8.Text = "0"
        '
        'LNreg7
        '
        Me.LNreg7.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg7.Appearance.Options.UseFont = True
        Me.LNreg7.Appearance.Options.UseTextOptions = True
        Me.LNreg7.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg7.Location = New System.Drawing.Point(378, 201)
        Me.LNreg7.Name = "LNreg7"
        Me.LNreg7.Size = New System.Drawing.Size(45, 22)
        Me.LNreg7.TabIndex = 186
        Me.LNreg7.Text = "0"
        '
        'LNreg6
        '
        Me.LNreg6.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg6.Appearance.Options.UseFont = True
        Me.LNreg6.Appearance.Options.UseTextOptions = True
        Me.LNreg6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg6.Location = New System.Drawing.Point(378, 175)
        Me.LNreg6.Name = "LNreg6"
        Me.LNreg6.Size = New System.Drawing.Size(45, 22)
        Me.LNreg6.TabIndex = 185
        Me.LNreg6.Text = "0"
        '
        'LNreg5
        '
        Me.LNreg5.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg5.Appearance.Options.UseFont = True
        Me.LNreg5.Appearance.Options.UseTextOptions = True
        Me.LNreg5.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg5.Location = New System.Drawing.Point(378, 149)
        Me.LNreg5.Name = "LNreg5"
        Me.LNreg5.Size = New System.Drawing.Size(45, 22)
        Me.LNreg5.TabIndex = 184
        Me.LNreg5.Text = "0"
        '
        'LNreg4
        '
        Me.LNreg4.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg4.Appearance.Options.UseFont = True
        Me.LNreg4.Appearance.Options.UseTextOptions = True
        Me.LNreg4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg4.Location = New System.Drawing.Point(378, 121)
        Me.LNreg4.Name = "LNreg4"
        Me.LNreg4.Size = New System.Drawing.Size(45, 22)
        Me.LNreg4.TabIndex = 183
        Me.LNreg4.Text = "0"
        '
        'LNreg3
        '
        Me.LNreg3.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg3.Appearance.Options.UseFont = True
        Me.LNreg3.Appearance.Options.UseTextOptions = True
        Me.LNreg3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg3.Location = New System.Drawing.Point(378, 94)
        Me.LNreg3.Name = "LNreg3"
        Me.LNreg3.Size = New System.Drawing.Size(45, 22)
        Me.LNreg3.TabIndex = 182
        Me.LNreg3.Text = "0"
        '
        'LNreg2
        '
        Me.LNreg2.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg2.Appearance.Options.UseFont = True
        Me.LNreg2.Appearance.Options.UseTextOptions = True
        Me.LNreg2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg2.Location = New System.Drawing.Point(378, 68)
        Me.LNreg2.Name = "LNreg2"
        Me.LNreg2.Size = New System.Drawing.Size(45, 22)
        Me.LNreg2.TabIndex = 181
        Me.LNreg2.Text = "0"
        '
        'LNreg1
        '
        Me.LNreg1.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LNreg1.Appearance.Options.UseFont = True
        Me.LNreg1.Appearance.Options.UseTextOptions = True
        Me.LNreg1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LNreg1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LNreg1.Location = New System.Drawing.Point(378, 42)
        Me.LNreg1.Name = "LNreg1"
        Me.LNreg1.Size = New System.Drawing.Size(45, 22)
        Me.LNreg1.TabIndex = 180
        Me.LNreg1.Text = "0"
        '
        'rgPaletas
        '
        Me.rgPaletas.Location = New System.Drawing.Point(10, 339)
        Me.rgPaletas.Name = "rgPaletas"
        Me.rgPaletas.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rgPaletas.Properties.Appearance.Options.UseFont = True
        Me.rgPaletas.Properties.Columns = 4
        Me.rgPaletas.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rgPaletas.Size = New System.Drawing.Size(427, 40)
        Me.rgPaletas.TabIndex = 179
        Me.rgPaletas.ToolTip = "Si realiza cambios de colores en una paleta, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "estos sobreescribirán " & _
    "la paleta ""Personalizado""."
        Me.rgPaletas.Visible = False
        '
        'Ltramo9
        '
        Me.Ltramo9.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo9.Appearance.Options.UseFont = True
        Me.Ltramo9.Location = New System.Drawing.Point(172, 253)
        Me.Ltramo9.Name = "Ltramo9"
        Me.Ltramo9.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo9.TabIndex = 178
        Me.Ltramo9.Text = "Tramo 9"
        '
        'tbH9
        '
        Me.tbH9.Enabled = False
        Me.tbH9.Location = New System.Drawing.Point(303, 250)
        Me.tbH9.Name = "tbH9"
        Me.tbH9.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH9.Properties.Appearance.Options.UseFont = True
        Me.tbH9.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH9.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH9.Size = New System.Drawing.Size(65, 22)
        Me.tbH9.TabIndex = 177
        '
        'tbD9
        '
        Me.tbD9.Enabled = False
        Me.tbD9.Location = New System.Drawing.Point(229, 250)
        Me.tbD9.Name = "tbD9"
        Me.tbD9.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD9.Properties.Appearance.Options.UseFont = True
        Me.tbD9.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD9.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD9.Size = New System.Drawing.Size(65, 22)
        Me.tbD9.TabIndex = 176
        '
        'cp9
        '
        Me.cp9.EditValue = System.Drawing.Color.Empty
        Me.cp9.Enabled = False
        Me.cp9.Location = New System.Drawing.Point(444, 250)
        Me.cp9.Name = "cp9"
        Me.cp9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp9.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp9.Properties.ShowSystemColors = False
        Me.cp9.Properties.ShowWebColors = False
        Me.cp9.Size = New System.Drawing.Size(54, 20)
        Me.cp9.TabIndex = 175
        '
        'sbAdd
        '
        Me.sbAdd.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbAdd.Enabled = False
        Me.sbAdd.Image = CType(resources.GetObject("sbAdd.Image"), System.Drawing.Image)
        Me.sbAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.sbAdd.Location = New System.Drawing.Point(519, 84)
        Me.sbAdd.Name = "sbAdd"
        Me.sbAdd.Size = New System.Drawing.Size(32, 32)
        Me.sbAdd.TabIndex = 174
        '
        'sbRemove
        '
        Me.sbRemove.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbRemove.Enabled = False
        Me.sbRemove.Image = CType(resources.GetObject("sbRemove.Image"), System.Drawing.Image)
        Me.sbRemove.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.sbRemove.Location = New System.Drawing.Point(519, 44)
        Me.sbRemove.Name = "sbRemove"
        Me.sbRemove.Size = New System.Drawing.Size(32, 32)
        Me.sbRemove.TabIndex = 173
        '
        'Ltramo8
        '
        Me.Ltramo8.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo8.Appearance.Options.UseFont = True
        Me.Ltramo8.Location = New System.Drawing.Point(172, 227)
        Me.Ltramo8.Name = "Ltramo8"
        Me.Ltramo8.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo8.TabIndex = 170
        Me.Ltramo8.Text = "Tramo 8"
        '
        'Ltramo7
        '
        Me.Ltramo7.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo7.Appearance.Options.UseFont = True
        Me.Ltramo7.Location = New System.Drawing.Point(172, 201)
        Me.Ltramo7.Name = "Ltramo7"
        Me.Ltramo7.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo7.TabIndex = 169
        Me.Ltramo7.Text = "Tramo 7"
        '
        'Ltramo6
        '
        Me.Ltramo6.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo6.Appearance.Options.UseFont = True
        Me.Ltramo6.Location = New System.Drawing.Point(172, 175)
        Me.Ltramo6.Name = "Ltramo6"
        Me.Ltramo6.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo6.TabIndex = 168
        Me.Ltramo6.Text = "Tramo 6"
        '
        'Ltramo5
        '
        Me.Ltramo5.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo5.Appearance.Options.UseFont = True
        Me.Ltramo5.Location = New System.Drawing.Point(172, 149)
        Me.Ltramo5.Name = "Ltramo5"
        Me.Ltramo5.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo5.TabIndex = 167
        Me.Ltramo5.Text = "Tramo 5"
        '
        'Ltramo4
        '
        Me.Ltramo4.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo4.Appearance.Options.UseFont = True
        Me.Ltramo4.Location = New System.Drawing.Point(172, 123)
        Me.Ltramo4.Name = "Ltramo4"
        Me.Ltramo4.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo4.TabIndex = 166
        Me.Ltramo4.Text = "Tramo 4"
        '
        'Ltramo3
        '
        Me.Ltramo3.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo3.Appearance.Options.UseFont = True
        Me.Ltramo3.Location = New System.Drawing.Point(172, 97)
        Me.Ltramo3.Name = "Ltramo3"
        Me.Ltramo3.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo3.TabIndex = 165
        Me.Ltramo3.Text = "Tramo 3"
        '
        'Ltramo2
        '
        Me.Ltramo2.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo2.Appearance.Options.UseFont = True
        Me.Ltramo2.Location = New System.Drawing.Point(172, 71)
        Me.Ltramo2.Name = "Ltramo2"
        Me.Ltramo2.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo2.TabIndex = 164
        Me.Ltramo2.Text = "Tramo 2"
        '
        'Ltramo1
        '
        Me.Ltramo1.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.Ltramo1.Appearance.Options.UseFont = True
        Me.Ltramo1.Location = New System.Drawing.Point(172, 45)
        Me.Ltramo1.Name = "Ltramo1"
        Me.Ltramo1.Size = New System.Drawing.Size(49, 15)
        Me.Ltramo1.TabIndex = 163
        Me.Ltramo1.Text = "Tramo 1"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl2.Location = New System.Drawing.Point(303, 19)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(59, 22)
        Me.LabelControl2.TabIndex = 162
        Me.LabelControl2.Text = "Hasta"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl1.Location = New System.Drawing.Point(229, 19)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(59, 22)
        Me.LabelControl1.TabIndex = 161
        Me.LabelControl1.Text = "Desde"
        '
        'tbH8
        '
        Me.tbH8.Enabled = False
        Me.tbH8.Location = New System.Drawing.Point(303, 224)
        Me.tbH8.Name = "tbH8"
        Me.tbH8.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH8.Properties.Appearance.Options.UseFont = True
        Me.tbH8.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH8.Size = New System.Drawing.Size(65, 22)
        Me.tbH8.TabIndex = 160
        '
        'tbD8
        '
        Me.tbD8.Enabled = False
        Me.tbD8.Location = New System.Drawing.Point(229, 224)
        Me.tbD8.Name = "tbD8"
        Me.tbD8.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD8.Properties.Appearance.Options.UseFont = True
        Me.tbD8.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD8.Size = New System.Drawing.Size(65, 22)
        Me.tbD8.TabIndex = 159
        '
        'cp8
        '
        Me.cp8.EditValue = System.Drawing.Color.Empty
        Me.cp8.Enabled = False
        Me.cp8.Location = New System.Drawing.Point(444, 224)
        Me.cp8.Name = "cp8"
        Me.cp8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp8.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp8.Properties.ShowSystemColors = False
        Me.cp8.Properties.ShowWebColors = False
        Me.cp8.Size = New System.Drawing.Size(54, 20)
        Me.cp8.TabIndex = 158
        '
        'tbH7
        '
        Me.tbH7.Enabled = False
        Me.tbH7.Location = New System.Drawing.Point(303, 198)
        Me.tbH7.Name = "tbH7"
        Me.tbH7.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH7.Properties.Appearance.Options.UseFont = True
        Me.tbH7.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH7.Size = New System.Drawing.Size(65, 22)
        Me.tbH7.TabIndex = 157
        '
        'tbD7
        '
        Me.tbD7.Enabled = False
        Me.tbD7.Location = New System.Drawing.Point(229, 198)
        Me.tbD7.Name = "tbD7"
        Me.tbD7.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD7.Properties.Appearance.Options.UseFont = True
        Me.tbD7.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD7.Size = New System.Drawing.Size(65, 22)
        Me.tbD7.TabIndex = 156
        '
        'cp7
        '
        Me.cp7.EditValue = System.Drawing.Color.Empty
        Me.cp7.Enabled = False
        Me.cp7.Location = New System.Drawing.Point(444, 198)
        Me.cp7.Name = "cp7"
        Me.cp7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp7.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp7.Properties.ShowSystemColors = False
        Me.cp7.Properties.ShowWebColors = False
        Me.cp7.Size = New System.Drawing.Size(54, 20)
        Me.cp7.TabIndex = 155
        '
        'tbH6
        '
        Me.tbH6.Enabled = False
        Me.tbH6.Location = New System.Drawing.Point(303, 172)
        Me.tbH6.Name = "tbH6"
        Me.tbH6.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH6.Properties.Appearance.Options.UseFont = True
        Me.tbH6.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH6.Size = New System.Drawing.Size(65, 22)
        Me.tbH6.TabIndex = 154
        '
        'tbD6
        '
        Me.tbD6.Enabled = False
        Me.tbD6.Location = New System.Drawing.Point(229, 172)
        Me.tbD6.Name = "tbD6"
        Me.tbD6.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD6.Properties.Appearance.Options.UseFont = True
        Me.tbD6.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD6.Size = New System.Drawing.Size(65, 22)
        Me.tbD6.TabIndex = 153
        '
        'cp6
        '
        Me.cp6.EditValue = System.Drawing.Color.Empty
        Me.cp6.Enabled = False
        Me.cp6.Location = New System.Drawing.Point(444, 172)
        Me.cp6.Name = "cp6"
        Me.cp6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp6.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp6.Properties.ShowSystemColors = False
        Me.cp6.Properties.ShowWebColors = False
        Me.cp6.Size = New System.Drawing.Size(54, 20)
        Me.cp6.TabIndex = 152
        '
        'tbH5
        '
        Me.tbH5.Enabled = False
        Me.tbH5.Location = New System.Drawing.Point(303, 146)
        Me.tbH5.Name = "tbH5"
        Me.tbH5.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH5.Properties.Appearance.Options.UseFont = True
        Me.tbH5.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH5.Size = New System.Drawing.Size(65, 22)
        Me.tbH5.TabIndex = 151
        '
        'tbD5
        '
        Me.tbD5.Enabled = False
        Me.tbD5.Location = New System.Drawing.Point(229, 146)
        Me.tbD5.Name = "tbD5"
        Me.tbD5.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD5.Properties.Appearance.Options.UseFont = True
        Me.tbD5.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD5.Size = New System.Drawing.Size(65, 22)
        Me.tbD5.TabIndex = 150
        '
        'cp5
        '
        Me.cp5.EditValue = System.Drawing.Color.Empty
        Me.cp5.Enabled = False
        Me.cp5.Location = New System.Drawing.Point(444, 146)
        Me.cp5.Name = "cp5"
        Me.cp5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp5.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp5.Properties.ShowSystemColors = False
        Me.cp5.Properties.ShowWebColors = False
        Me.cp5.Size = New System.Drawing.Size(54, 20)
        Me.cp5.TabIndex = 149
        '
        'tbH4
        '
        Me.tbH4.Enabled = False
        Me.tbH4.Location = New System.Drawing.Point(303, 120)
        Me.tbH4.Name = "tbH4"
        Me.tbH4.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH4.Properties.Appearance.Options.UseFont = True
        Me.tbH4.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH4.Size = New System.Drawing.Size(65, 22)
        Me.tbH4.TabIndex = 148
        '
        'tbD4
        '
        Me.tbD4.Enabled = False
        Me.tbD4.Location = New System.Drawing.Point(229, 120)
        Me.tbD4.Name = "tbD4"
        Me.tbD4.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD4.Properties.Appearance.Options.UseFont = True
        Me.tbD4.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD4.Size = New System.Drawing.Size(65, 22)
        Me.tbD4.TabIndex = 147
        '
        'cp4
        '
        Me.cp4.EditValue = System.Drawing.Color.Empty
        Me.cp4.Enabled = False
        Me.cp4.Location = New System.Drawing.Point(444, 120)
        Me.cp4.Name = "cp4"
        Me.cp4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp4.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp4.Properties.ShowSystemColors = False
        Me.cp4.Properties.ShowWebColors = False
        Me.cp4.Size = New System.Drawing.Size(54, 20)
        Me.cp4.TabIndex = 146
        '
        'tbH3
        '
        Me.tbH3.Enabled = False
        Me.tbH3.Location = New System.Drawing.Point(303, 94)
        Me.tbH3.Name = "tbH3"
        Me.tbH3.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH3.Properties.Appearance.Options.UseFont = True
        Me.tbH3.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH3.Size = New System.Drawing.Size(65, 22)
        Me.tbH3.TabIndex = 145
        '
        'tbD3
        '
        Me.tbD3.Enabled = False
        Me.tbD3.Location = New System.Drawing.Point(229, 94)
        Me.tbD3.Name = "tbD3"
        Me.tbD3.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD3.Properties.Appearance.Options.UseFont = True
        Me.tbD3.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD3.Size = New System.Drawing.Size(65, 22)
        Me.tbD3.TabIndex = 144
        '
        'cp3
        '
        Me.cp3.EditValue = System.Drawing.Color.Empty
        Me.cp3.Enabled = False
        Me.cp3.Location = New System.Drawing.Point(444, 94)
        Me.cp3.Name = "cp3"
        Me.cp3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp3.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp3.Properties.ShowSystemColors = False
        Me.cp3.Properties.ShowWebColors = False
        Me.cp3.Size = New System.Drawing.Size(54, 20)
        Me.cp3.TabIndex = 143
        '
        'tbH2
        '
        Me.tbH2.Enabled = False
        Me.tbH2.Location = New System.Drawing.Point(303, 68)
        Me.tbH2.Name = "tbH2"
        Me.tbH2.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH2.Properties.Appearance.Options.UseFont = True
        Me.tbH2.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH2.Size = New System.Drawing.Size(65, 22)
        Me.tbH2.TabIndex = 142
        '
        'tbD2
        '
        Me.tbD2.Enabled = False
        Me.tbD2.Location = New System.Drawing.Point(229, 68)
        Me.tbD2.Name = "tbD2"
        Me.tbD2.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD2.Properties.Appearance.Options.UseFont = True
        Me.tbD2.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD2.Size = New System.Drawing.Size(65, 22)
        Me.tbD2.TabIndex = 141
        '
        'cp2
        '
        Me.cp2.EditValue = System.Drawing.Color.Empty
        Me.cp2.Enabled = False
        Me.cp2.Location = New System.Drawing.Point(444, 68)
        Me.cp2.Name = "cp2"
        Me.cp2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp2.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp2.Properties.ShowSystemColors = False
        Me.cp2.Properties.ShowWebColors = False
        Me.cp2.Size = New System.Drawing.Size(54, 20)
        Me.cp2.TabIndex = 140
        '
        'tbH1
        '
        Me.tbH1.Enabled = False
        Me.tbH1.Location = New System.Drawing.Point(303, 42)
        Me.tbH1.Name = "tbH1"
        Me.tbH1.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbH1.Properties.Appearance.Options.UseFont = True
        Me.tbH1.Properties.Appearance.Options.UseTextOptions = True
        Me.tbH1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbH1.Size = New System.Drawing.Size(65, 22)
        Me.tbH1.TabIndex = 139
        '
        'tbD1
        '
        Me.tbD1.Enabled = False
        Me.tbD1.Location = New System.Drawing.Point(229, 42)
        Me.tbD1.Name = "tbD1"
        Me.tbD1.Properties.Appearance.Font = New System.Drawing.Font("Lucida Sans", 9.0!)
        Me.tbD1.Properties.Appearance.Options.UseFont = True
        Me.tbD1.Properties.Appearance.Options.UseTextOptions = True
        Me.tbD1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.tbD1.Size = New System.Drawing.Size(65, 22)
        Me.tbD1.TabIndex = 138
        '
        'cp1
        '
        Me.cp1.EditValue = System.Drawing.Color.Empty
        Me.cp1.Enabled = False
        Me.cp1.Location = New System.Drawing.Point(444, 42)
        Me.cp1.Name = "cp1"
        Me.cp1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp1.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp1.Properties.ShowSystemColors = False
        Me.cp1.Properties.ShowWebColors = False
        Me.cp1.Size = New System.Drawing.Size(54, 20)
        Me.cp1.TabIndex = 137
        '
        'GroupControl1
        '
        Me.GroupControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl1.Controls.Add(Me.UC_Paleta1)
        Me.GroupControl1.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", CType(resources.GetObject("GroupControl1.CustomHeaderButtons"), System.Drawing.Image))})
        Me.GroupControl1.Location = New System.Drawing.Point(10, 9)
        Me.GroupControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(60, 143)
        Me.GroupControl1.TabIndex = 194
        '
        'UC_Paleta1
        '
        Me.UC_Paleta1.Appearance.BackColor = System.Drawing.Color.White
        Me.UC_Paleta1.Appearance.Options.UseBackColor = True
        Me.UC_Paleta1.Location = New System.Drawing.Point(2, 20)
        Me.UC_Paleta1.Name = "UC_Paleta1"
        Me.UC_Paleta1.Size = New System.Drawing.Size(56, 120)
        Me.UC_Paleta1.TabIndex = 190
        '
        'btnPaleta1
        '
        Me.btnPaleta1.Appearance.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnPaleta1.Appearance.Options.UseBackColor = True
        Me.btnPaleta1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.btnPaleta1.Location = New System.Drawing.Point(10, 9)
        Me.btnPaleta1.LookAndFeel.SkinName = "Office 2010 Black"
        Me.btnPaleta1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPaleta1.Name = "btnPaleta1"
        Me.btnPaleta1.Size = New System.Drawing.Size(60, 23)
        Me.btnPaleta1.TabIndex = 199
        Me.btnPaleta1.Text = "🔘" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GroupControl2
        '
        Me.GroupControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GroupControl2.Controls.Add(Me.UC_Paleta2)
        Me.GroupControl2.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", CType(resources.GetObject("GroupControl2.CustomHeaderButtons"), System.Drawing.Image))})
        Me.GroupControl2.Location = New System.Drawing.Point(10, 160)
        Me.GroupControl2.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(60, 143)
        Me.GroupControl2.TabIndex = 195
        '
        'UC_Paleta2
        '
        Me.UC_Paleta2.Appearance.BackColor = System.Drawing.Color.White
        Me.UC_Paleta2.Appearance.Options.UseBackColor = True
        Me.UC_Paleta2.Location = New System.Drawing.Point(2, 20)
        Me.UC_Paleta2.Name = "UC_Paleta2"
        Me.UC_Paleta2.Size = New System.Drawing.Size(56, 120)
        Me.UC_Paleta2.TabIndex = 192
        '
        'btnPaleta2
        '
        Me.btnPaleta2.Appearance.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnPaleta2.Appearance.Options.UseBackColor = True
        Me.btnPaleta2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.btnPaleta2.Location = New System.Drawing.Point(10, 160)
        Me.btnPaleta2.LookAndFeel.SkinName = "Office 2010 Black"
        Me.btnPaleta2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPaleta2.Name = "btnPaleta2"
        Me.btnPaleta2.Size = New System.Drawing.Size(60, 23)
        Me.btnPaleta2.TabIndex = 198
        Me.btnPaleta2.Text = "🔘"
        '
        'GroupControl3
        '
        Me.GroupControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GroupControl3.CaptionImageUri.Uri = "Previous"
        Me.GroupControl3.Controls.Add(Me.UC_Paleta3)
        Me.GroupControl3.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", CType(resources.GetObject("GroupControl3.CustomHeaderButtons"), System.Drawing.Image))})
        Me.GroupControl3.Location = New System.Drawing.Point(85, 9)
        Me.GroupControl3.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.Size = New System.Drawing.Size(60, 143)
        Me.GroupControl3.TabIndex = 196
        '
        'UC_Paleta3
        '
        Me.UC_Paleta3.Appearance.BackColor = System.Drawing.Color.White
        Me.UC_Paleta3.Appearance.Options.UseBackColor = True
        Me.UC_Paleta3.Location = New System.Drawing.Point(2, 20)
        Me.UC_Paleta3.Name = "UC_Paleta3"
        Me.UC_Paleta3.Size = New System.Drawing.Size(56, 120)
        Me.UC_Paleta3.TabIndex = 193
        '
        'btnPaleta3
        '
        Me.btnPaleta3.Appearance.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnPaleta3.Appearance.Options.UseBackColor = True
        Me.btnPaleta3.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.btnPaleta3.Location = New System.Drawing.Point(85, 9)
        Me.btnPaleta3.LookAndFeel.SkinName = "Office 2010 Black"
        Me.btnPaleta3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPaleta3.Name = "btnPaleta3"
        Me.btnPaleta3.Size = New System.Drawing.Size(60, 23)
        Me.btnPaleta3.TabIndex = 200
        Me.btnPaleta3.Text = "🔘"
        '
        'GroupControl4
        '
        Me.GroupControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GroupControl4.Controls.Add(Me.UC_Paleta4)
        Me.GroupControl4.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", CType(resources.GetObject("GroupControl4.CustomHeaderButtons"), System.Drawing.Image))})
        Me.GroupControl4.Location = New System.Drawing.Point(85, 160)
        Me.GroupControl4.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.Size = New System.Drawing.Size(60, 143)
        Me.GroupControl4.TabIndex = 197
        '
        'UC_Paleta4
        '
        Me.UC_Paleta4.Appearance.BackColor = System.Drawing.Color.White
        Me.UC_Paleta4.Appearance.Options.UseBackColor = True
        Me.UC_Paleta4.Location = New System.Drawing.Point(2, 20)
        Me.UC_Paleta4.Name = "UC_Paleta4"
        Me.UC_Paleta4.Size = New System.Drawing.Size(56, 120)
        Me.UC_Paleta4.TabIndex = 194
        '
        'btnPaleta4
        '
        Me.btnPaleta4.Appearance.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.btnPaleta4.Appearance.Options.UseBackColor = True
        Me.btnPaleta4.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.btnPaleta4.Location = New System.Drawing.Point(85, 160)
        Me.btnPaleta4.LookAndFeel.SkinName = "Office 2010 Black"
        Me.btnPaleta4.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPaleta4.Name = "btnPaleta4"
        Me.btnPaleta4.Size = New System.Drawing.Size(60, 23)
        Me.btnPaleta4.TabIndex = 199
        Me.btnPaleta4.Text = "🔘"
        '
        'UC_EdTramosMapa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnPaleta2)
        Me.Controls.Add(Me.btnPaleta4)
        Me.Controls.Add(Me.btnPaleta3)
        Me.Controls.Add(Me.btnPaleta1)
        Me.Controls.Add(Me.GroupControl4)
        Me.Controls.Add(Me.GroupControl3)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LNreg9)
        Me.Controls.Add(Me.LNreg8)
        Me.Controls.Add(Me.LNreg7)
        Me.Controls.Add(Me.LNreg6)
        Me.Controls.Add(Me.LNreg5)
        Me.Controls.Add(Me.LNreg4)
        Me.Controls.Add(Me.LNreg3)
        Me.Controls.Add(Me.LNreg2)
        Me.Controls.Add(Me.LNreg1)
        Me.Controls.Add(Me.rgPaletas)
        Me.Controls.Add(Me.Ltramo9)
        Me.Controls.Add(Me.tbH9)
        Me.Controls.Add(Me.tbD9)
        Me.Controls.Add(Me.cp9)
        Me.Controls.Add(Me.sbAdd)
        Me.Controls.Add(Me.sbRemove)
        Me.Controls.Add(Me.Ltramo8)
        Me.Controls.Add(Me.Ltramo7)
        Me.Controls.Add(Me.Ltramo6)
        Me.Controls.Add(Me.Ltramo5)
        Me.Controls.Add(Me.Ltramo4)
        Me.Controls.Add(Me.Ltramo3)
        Me.Controls.Add(Me.Ltramo2)
        Me.Controls.Add(Me.Ltramo1)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.tbH8)
        Me.Controls.Add(Me.tbD8)
        Me.Controls.Add(Me.cp8)
        Me.Controls.Add(Me.tbH7)
        Me.Controls.Add(Me.tbD7)
        Me.Controls.Add(Me.cp7)
        Me.Controls.Add(Me.tbH6)
        Me.Controls.Add(Me.tbD6)
        Me.Controls.Add(Me.cp6)
        Me.Controls.Add(Me.tbH5)
        Me.Controls.Add(Me.tbD5)
        Me.Controls.Add(Me.cp5)
        Me.Controls.Add(Me.tbH4)
        Me.Controls.Add(Me.tbD4)
        Me.Controls.Add(Me.cp4)
        Me.Controls.Add(Me.tbH3)
        Me.Controls.Add(Me.tbD3)
        Me.Controls.Add(Me.cp3)
        Me.Controls.Add(Me.tbH2)
        Me.Controls.Add(Me.tbD2)
        Me.Controls.Add(Me.cp2)
        Me.Controls.Add(Me.tbH1)
        Me.Controls.Add(Me.tbD1)
        Me.Controls.Add(Me.cp1)
        Me.Name = "UC_EdTramosMapa"
        Me.Size = New System.Drawing.Size(559, 321)
        CType(Me.rgPaletas.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbH1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbD1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cp1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LNreg1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgPaletas As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Ltramo9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbH9 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD9 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp9 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents sbAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Ltramo8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Ltramo1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbH8 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD8 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp8 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH7 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD7 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp7 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH6 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD6 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp6 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp5 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp4 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp3 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp2 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents tbH1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tbD1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cp1 As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents UC_Paleta1 As UC_Paleta
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UC_Paleta2 As UC_Paleta
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UC_Paleta3 As UC_Paleta
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents UC_Paleta4 As UC_Paleta
    Friend WithEvents btnPaleta1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPaleta2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPaleta3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPaleta4 As DevExpress.XtraEditors.SimpleButton
End Class
