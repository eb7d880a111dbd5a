<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_Paleta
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
        Me.Color_0 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_1 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_2 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_3 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_4 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_5 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_6 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_7 = New DevExpress.XtraEditors.LabelControl()
        Me.Color_8 = New DevExpress.XtraEditors.LabelControl()
        Me.grpColores = New DevExpress.XtraEditors.GroupControl()
        CType(Me.grpColores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColores.SuspendLayout()
        Me.SuspendLayout()
        '
        'Color_0
        '
        Me.Color_0.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Color_0.Appearance.Options.UseBackColor = True
        Me.Color_0.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_0.Location = New System.Drawing.Point(24, 6)
        Me.Color_0.Name = "Color_0"
        Me.Color_0.Size = New System.Drawing.Size(25, 12)
        Me.Color_0.TabIndex = 2
        '
        'Color_1
        '
        Me.Color_1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Color_1.Appearance.Options.UseBackColor = True
        Me.Color_1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_1.Location = New System.Drawing.Point(24, 18)
        Me.Color_1.Name = "Color_1"
        Me.Color_1.Size = New System.Drawing.Size(25, 12)
        Me.Color_1.TabIndex = 3
        '
        'Color_2
        '
        Me.Color_2.Appearance.BackColor = System.Drawing.Color.Yellow
        Me.Color_2.Appearance.Options.UseBackColor = True
        Me.Color_2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_2.Location = New System.Drawing.Point(24, 30)
        Me.Color_2.Name = "Color_2"
        Me.Color_2.Size = New System.Drawing.Size(25, 12)
        Me.Color_2.TabIndex = 4
        '
        'Color_3
        '
        Me.Color_3.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Color_3.Appearance.Options.UseBackColor = True
        Me.Color_3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_3.Location = New System.Drawing.Point(24, 42)
        Me.Color_3.Name = "Color_3"
        Me.Color_3.Size = New System.Drawing.Size(25, 12)
        Me.Color_3.TabIndex = 5
        '
        'Color_4
        '
        Me.Color_4.Appearance.BackColor = System.Drawing.Color.Olive
        Me.Color_4.Appearance.Options.UseBackColor = True
        Me.Color_4.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_4.Location = New System.Drawing.Point(24, 54)
        Me.Color_4.Name = "Color_4"
        Me.Color_4.Size = New System.Drawing.Size(25, 12)
        Me.Color_4.TabIndex = 6
        '
        'Color_5
        '
        Me.Color_5.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Color_5.Appearance.Options.UseBackColor = True
        Me.Color_5.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_5.Location = New System.Drawing.Point(24, 66)
        Me.Color_5.Name = "Color_5"
        Me.Color_5.Size = New System.Drawing.Size(25, 12)
        Me.Color_5.TabIndex = 7
        '
        'Color_6
        '
        Me.Color_6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Color_6.Appearance.Options.UseBackColor = True
        Me.Color_6.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_6.Location = New System.Drawing.Point(24, 78)
        Me.Color_6.Name = "Color_6"
        Me.Color_6.Size = New System.Drawing.Size(25, 12)
        Me.Color_6.TabIndex = 8
        '
        'Color_7
        '
        Me.Color_7.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Color_7.Appearance.Options.UseBackColor = True
        Me.Color_7.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_7.Location = New System.Drawing.Point(24, 90)
        Me.Color_7.Name = "Color_7"
        Me.Color_7.Size = New System.Drawing.Size(25, 12)
        Me.Color_7.TabIndex = 9
        '
        'Color_8
        '
        Me.Color_8.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Color_8.Appearance.Options.UseBackColor = True
        Me.Color_8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.Color_8.Location = New System.Drawing.Point(24, 102)
        Me.Color_8.Name = "Color_8"
        Me.Color_8.Size = New System.Drawing.Size(25, 12)
        Me.Color_8.TabIndex = 10
        '
        'grpColores
        '
        Me.grpColores.Appearance.BackColor = System.Drawing.Color.White
        Me.grpColores.Appearance.Options.UseBackColor = True
        Me.grpColores.AppearanceCaption.Options.UseTextOptions = True
        Me.grpColores.AppearanceCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.grpColores.AppearanceCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.grpColores.CaptionLocation = DevExpress.Utils.Locations.Left
        Me.grpColores.Controls.Add(Me.Color_0)
        Me.grpColores.Controls.Add(Me.Color_8)
        Me.grpColores.Controls.Add(Me.Color_1)
        Me.grpColores.Controls.Add(Me.Color_7)
        Me.grpColores.Controls.Add(Me.Color_2)
        Me.grpColores.Controls.Add(Me.Color_6)
        Me.grpColores.Controls.Add(Me.Color_3)
        Me.grpColores.Controls.Add(Me.Color_5)
        Me.grpColores.Controls.Add(Me.Color_4)
        Me.grpColores.Location = New System.Drawing.Point(0, 0)
        Me.grpColores.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.grpColores.LookAndFeel.UseDefaultLookAndFeel = False
        Me.grpColores.Name = "grpColores"
        Me.grpColores.Size = New System.Drawing.Size(56, 120)
        Me.grpColores.TabIndex = 11
        Me.grpColores.Text = "Nombre Paleta"
        '
        'UC_Paleta
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpColores)
        Me.Name = "UC_Paleta"
        Me.Size = New System.Drawing.Size(56, 120)
        CType(Me.grpColores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColores.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Color_0 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Color_8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpColores As DevExpress.XtraEditors.GroupControl

End Class
