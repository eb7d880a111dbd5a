<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_EdTramosMapa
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
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGuardar = New DevExpress.XtraEditors.SimpleButton()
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
        Me.SuspendLayout()
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(215, 107)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(45, 13)
        Me.LabelControl3.TabIndex = 189
        Me.LabelControl3.Text = "Registros"
        '
        'LNreg9
        '
        Me.LNreg9.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg9.Location = New System.Drawing.Point(216, 337)
        Me.LNreg9.Name = "LNreg9"
        Me.LNreg9.Size = New System.Drawing.Size(44, 13)
        Me.LNreg9.TabIndex = 188
        Me.LNreg9.Text = "0"
        '
        'LNreg8
        '
        Me.LNreg8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg8.Location = New System.Drawing.Point(216, 311)
        Me.LNreg8.Name = "LNreg8"
        Me.LNreg8.Size = New System.Drawing.Size(44, 13)
        Me.LNreg8.TabIndex = 187
        Me.LNreg8.Text = "0"
        '
        'LNreg7
        '
        Me.LNreg7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg7.Location = New System.Drawing.Point(217, 285)
        Me.LNreg7.Name = "LNreg7"
        Me.LNreg7.Size = New System.Drawing.Size(43, 13)
        Me.LNreg7.TabIndex = 186
        Me.LNreg7.Text = "0"
        '
        'LNreg6
        '
        Me.LNreg6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg6.Location = New System.Drawing.Point(217, 259)
        Me.LNreg6.Name = "LNreg6"
        Me.LNreg6.Size = New System.Drawing.Size(43, 13)
        Me.LNreg6.TabIndex = 185
        Me.LNreg6.Text = "0"
        '
        'LNreg5
        '
        Me.LNreg5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg5.Location = New System.Drawing.Point(217, 233)
        Me.LNreg5.Name = "LNreg5"
        Me.LNreg5.Size = New System.Drawing.Size(43, 13)
        Me.LNreg5.TabIndex = 184
        Me.LNreg5.Text = "0"
        '
        'LNreg4
        '
        Me.LNreg4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg4.Location = New System.Drawing.Point(217, 207)
        Me.LNreg4.Name = "LNreg4"
        Me.LNreg4.Size = New System.Drawing.Size(43, 13)
        Me.LNreg4.TabIndex = 183
        Me.LNreg4.Text = "0"
        '
        'LNreg3
        '
        Me.LNreg3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg3.Location = New System.Drawing.Point(217, 181)
        Me.LNreg3.Name = "LNreg3"
        Me.LNreg3.Size = New System.Drawing.Size(43, 13)
        Me.LNreg3.TabIndex = 182
        Me.LNreg3.Text = "0"
        '
        'LNreg2
        '
        Me.LNreg2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg2.Location = New System.Drawing.Point(217, 155)
        Me.LNreg2.Name = "LNreg2"
        Me.LNreg2.Size = New System.Drawing.Size(43, 13)
        Me.LNreg2.TabIndex = 181
        Me.LNreg2.Text = "0"
        '
        'LNreg1
        '
        Me.LNreg1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LNreg1.Location = New System.Drawing.Point(217, 129)
        Me.LNreg1.Name = "LNreg1"
        Me.LNreg1.Size = New System.Drawing.Size(43, 13)
        Me.LNreg1.TabIndex = 180
        Me.LNreg1.Text = "0"
        '
        'rgPaletas
        '
        Me.rgPaletas.Location = New System.Drawing.Point(23, 45)
        Me.rgPaletas.Name = "rgPaletas"
        Me.rgPaletas.Properties.Columns = 4
        Me.rgPaletas.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rgPaletas.Size = New System.Drawing.Size(389, 40)
        Me.rgPaletas.TabIndex = 179
        Me.rgPaletas.ToolTip = "Si realiza cambios de colores en una paleta, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "estos sobreescribirán la paleta ""Personalizado""."
        '
        'Ltramo9
        '
        Me.Ltramo9.Location = New System.Drawing.Point(28, 337)
        Me.Ltramo9.Name = "Ltramo9"
        Me.Ltramo9.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo9.TabIndex = 178
        Me.Ltramo9.Text = "Tramo 9"
        '
        'tbH9
        '
        Me.tbH9.Enabled = False
        Me.tbH9.Location = New System.Drawing.Point(144, 334)
        Me.tbH9.Name = "tbH9"
        Me.tbH9.Size = New System.Drawing.Size(59, 20)
        Me.tbH9.TabIndex = 177
        '
        'tbD9
        '
        Me.tbD9.Enabled = False
        Me.tbD9.Location = New System.Drawing.Point(73, 334)
        Me.tbD9.Name = "tbD9"
        Me.tbD9.Size = New System.Drawing.Size(59, 20)
        Me.tbD9.TabIndex = 176
        '
        'cp9
        '
        Me.cp9.EditValue = System.Drawing.Color.Empty
        Me.cp9.Enabled = False
        Me.cp9.Location = New System.Drawing.Point(271, 334)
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
        Me.sbAdd.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.sbAdd.Enabled = False
        Me.sbAdd.Image = CType(resources.GetObject("sbAdd.Image"), System.Drawing.Image)
        Me.sbAdd.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.sbAdd.Location = New System.Drawing.Point(346, 166)
        Me.sbAdd.Name = "sbAdd"
        Me.sbAdd.Size = New System.Drawing.Size(32, 32)
        Me.sbAdd.TabIndex = 174
        '
        'sbRemove
        '
        Me.sbRemove.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.sbRemove.Enabled = False
        Me.sbRemove.Image = CType(resources.GetObject("sbRemove.Image"), System.Drawing.Image)
        Me.sbRemove.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.sbRemove.Location = New System.Drawing.Point(346, 126)
        Me.sbRemove.Name = "sbRemove"
        Me.sbRemove.Size = New System.Drawing.Size(32, 32)
        Me.sbRemove.TabIndex = 173
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(265, 372)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 172
        Me.btnCancel.Text = "Cancelar"
        '
        'btnGuardar
        '
        Me.btnGuardar.Enabled = False
        Me.btnGuardar.Location = New System.Drawing.Point(184, 372)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(75, 23)
        Me.btnGuardar.TabIndex = 171
        Me.btnGuardar.Text = "Guardar"
        '
        'Ltramo8
        '
        Me.Ltramo8.Location = New System.Drawing.Point(28, 311)
        Me.Ltramo8.Name = "Ltramo8"
        Me.Ltramo8.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo8.TabIndex = 170
        Me.Ltramo8.Text = "Tramo 8"
        '
        'Ltramo7
        '
        Me.Ltramo7.Location = New System.Drawing.Point(28, 285)
        Me.Ltramo7.Name = "Ltramo7"
        Me.Ltramo7.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo7.TabIndex = 169
        Me.Ltramo7.Text = "Tramo 7"
        '
        'Ltramo6
        '
        Me.Ltramo6.Location = New System.Drawing.Point(28, 259)
        Me.Ltramo6.Name = "Ltramo6"
        Me.Ltramo6.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo6.TabIndex = 168
        Me.Ltramo6.Text = "Tramo 6"
        '
        'Ltramo5
        '
        Me.Ltramo5.Location = New System.Drawing.Point(28, 233)
        Me.Ltramo5.Name = "Ltramo5"
        Me.Ltramo5.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo5.TabIndex = 167
        Me.Ltramo5.Text = "Tramo 5"
        '
        'Ltramo4
        '
        Me.Ltramo4.Location = New System.Drawing.Point(28, 207)
        Me.Ltramo4.Name = "Ltramo4"
        Me.Ltramo4.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo4.TabIndex = 166
        Me.Ltramo4.Text = "Tramo 4"
        '
        'Ltramo3
        '
        Me.Ltramo3.Location = New System.Drawing.Point(28, 181)
        Me.Ltramo3.Name = "Ltramo3"
        Me.Ltramo3.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo3.TabIndex = 165
        Me.Ltramo3.Text = "Tramo 3"
        '
        'Ltramo2
        '
        Me.Ltramo2.Location = New System.Drawing.Point(28, 155)
        Me.Ltramo2.Name = "Ltramo2"
        Me.Ltramo2.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo2.TabIndex = 164
        Me.Ltramo2.Text = "Tramo 2"
        '
        'Ltramo1
        '
        Me.Ltramo1.Location = New System.Drawing.Point(28, 129)
        Me.Ltramo1.Name = "Ltramo1"
        Me.Ltramo1.Size = New System.Drawing.Size(39, 13)
        Me.Ltramo1.TabIndex = 163
        Me.Ltramo1.Text = "Tramo 1"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(158, 107)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(28, 13)
        Me.LabelControl2.TabIndex = 162
        Me.LabelControl2.Text = "Hasta"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(86, 107)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(30, 13)
        Me.LabelControl1.TabIndex = 161
        Me.LabelControl1.Text = "Desde"
        '
        'tbH8
        '
        Me.tbH8.Enabled = False
        Me.tbH8.Location = New System.Drawing.Point(144, 308)
        Me.tbH8.Name = "tbH8"
        Me.tbH8.Size = New System.Drawing.Size(59, 20)
        Me.tbH8.TabIndex = 160
        '
        'tbD8
        '
        Me.tbD8.Enabled = False
        Me.tbD8.Location = New System.Drawing.Point(73, 308)
        Me.tbD8.Name = "tbD8"
        Me.tbD8.Size = New System.Drawing.Size(59, 20)
        Me.tbD8.TabIndex = 159
        '
        'cp8
        '
        Me.cp8.EditValue = System.Drawing.Color.Empty
        Me.cp8.Enabled = False
        Me.cp8.Location = New System.Drawing.Point(271, 308)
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
        Me.tbH7.Location = New System.Drawing.Point(144, 282)
        Me.tbH7.Name = "tbH7"
        Me.tbH7.Size = New System.Drawing.Size(59, 20)
        Me.tbH7.TabIndex = 157
        '
        'tbD7
        '
        Me.tbD7.Enabled = False
        Me.tbD7.Location = New System.Drawing.Point(73, 282)
        Me.tbD7.Name = "tbD7"
        Me.tbD7.Size = New System.Drawing.Size(59, 20)
        Me.tbD7.TabIndex = 156
        '
        'cp7
        '
        Me.cp7.EditValue = System.Drawing.Color.Empty
        Me.cp7.Enabled = False
        Me.cp7.Location = New System.Drawing.Point(271, 282)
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
        Me.tbH6.Location = New System.Drawing.Point(144, 256)
        Me.tbH6.Name = "tbH6"
        Me.tbH6.Size = New System.Drawing.Size(59, 20)
        Me.tbH6.TabIndex = 154
        '
        'tbD6
        '
        Me.tbD6.Enabled = False
        Me.tbD6.Location = New System.Drawing.Point(73, 256)
        Me.tbD6.Name = "tbD6"
        Me.tbD6.Size = New System.Drawing.Size(59, 20)
        Me.tbD6.TabIndex = 153
        '
        'cp6
        '
        Me.cp6.EditValue = System.Drawing.Color.Empty
        Me.cp6.Enabled = False
        Me.cp6.Location = New System.Drawing.Point(271, 256)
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
        Me.tbH5.Location = New System.Drawing.Point(144, 230)
        Me.tbH5.Name = "tbH5"
        Me.tbH5.Size = New System.Drawing.Size(59, 20)
        Me.tbH5.TabIndex = 151
        '
        'tbD5
        '
        Me.tbD5.Enabled = False
        Me.tbD5.Location = New System.Drawing.Point(73, 230)
        Me.tbD5.Name = "tbD5"
        Me.tbD5.Size = New System.Drawing.Size(59, 20)
        Me.tbD5.TabIndex = 150
        '
        'cp5
        '
        Me.cp5.EditValue = System.Drawing.Color.Empty
        Me.cp5.Enabled = False
        Me.cp5.Location = New System.Drawing.Point(271, 230)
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
        Me.tbH4.Location = New System.Drawing.Point(144, 204)
        Me.tbH4.Name = "tbH4"
        Me.tbH4.Size = New System.Drawing.Size(59, 20)
        Me.tbH4.TabIndex = 148
        '
        'tbD4
        '
        Me.tbD4.Enabled = False
        Me.tbD4.Location = New System.Drawing.Point(73, 204)
        Me.tbD4.Name = "tbD4"
        Me.tbD4.Size = New System.Drawing.Size(59, 20)
        Me.tbD4.TabIndex = 147
        '
        'cp4
        '
        Me.cp4.EditValue = System.Drawing.Color.Empty
        Me.cp4.Enabled = False
        Me.cp4.Location = New System.Drawing.Point(271, 204)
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
        Me.tbH3.Location = New System.Drawing.Point(144, 178)
        Me.tbH3.Name = "tbH3"
        Me.tbH3.Size = New System.Drawing.Size(59, 20)
        Me.tbH3.TabIndex = 145
        '
        'tbD3
        '
        Me.tbD3.Enabled = False
        Me.tbD3.Location = New System.Drawing.Point(73, 178)
        Me.tbD3.Name = "tbD3"
        Me.tbD3.Size = New System.Drawing.Size(59, 20)
        Me.tbD3.TabIndex = 144
        '
        'cp3
        '
        Me.cp3.EditValue = System.Drawing.Color.Empty
        Me.cp3.Enabled = False
        Me.cp3.Location = New System.Drawing.Point(271, 178)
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
        Me.tbH2.Location = New System.Drawing.Point(144, 152)
        Me.tbH2.Name = "tbH2"
        Me.tbH2.Size = New System.Drawing.Size(59, 20)
        Me.tbH2.TabIndex = 142
        '
        'tbD2
        '
        Me.tbD2.Enabled = False
        Me.tbD2.Location = New System.Drawing.Point(73, 152)
        Me.tbD2.Name = "tbD2"
        Me.tbD2.Size = New System.Drawing.Size(59, 20)
        Me.tbD2.TabIndex = 141
        '
        'cp2
        '
        Me.cp2.EditValue = System.Drawing.Color.Empty
        Me.cp2.Enabled = False
        Me.cp2.Location = New System.Drawing.Point(271, 152)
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
        Me.tbH1.Location = New System.Drawing.Point(144, 126)
        Me.tbH1.Name = "tbH1"
        Me.tbH1.Size = New System.Drawing.Size(59, 20)
        Me.tbH1.TabIndex = 139
        '
        'tbD1
        '
        Me.tbD1.Enabled = False
        Me.tbD1.Location = New System.Drawing.Point(73, 126)
        Me.tbD1.Name = "tbD1"
        Me.tbD1.Size = New System.Drawing.Size(59, 20)
        Me.tbD1.TabIndex = 138
        '
        'cp1
        '
        Me.cp1.EditValue = System.Drawing.Color.Empty
        Me.cp1.Enabled = False
        Me.cp1.Location = New System.Drawing.Point(271, 126)
        Me.cp1.Name = "cp1"
        Me.cp1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cp1.Properties.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cp1.Properties.ShowSystemColors = False
        Me.cp1.Properties.ShowWebColors = False
        Me.cp1.Size = New System.Drawing.Size(54, 20)
        Me.cp1.TabIndex = 137
        '
        'UC_EdTramosMapa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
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
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnGuardar)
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
        Me.Size = New System.Drawing.Size(435, 440)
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
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGuardar As DevExpress.XtraEditors.SimpleButton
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

End Class
