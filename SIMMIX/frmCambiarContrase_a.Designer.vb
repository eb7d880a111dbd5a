<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiarContraseña
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCambiarContraseña))
        Me.btnGrabarContraseña = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.TxtPassActual = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassNew = New DevExpress.XtraEditors.TextEdit()
        Me.TxtPassNewRepeat = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.TxtPassActual.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassNew.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPassNewRepeat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnGrabarContraseña
        '
        Me.btnGrabarContraseña.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrabarContraseña.Appearance.Options.UseFont = True
        Me.btnGrabarContraseña.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnGrabarContraseña.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGrabarContraseña.Location = New System.Drawing.Point(138, 261)
        Me.btnGrabarContraseña.LookAndFeel.SkinMaskColor = System.Drawing.Color.Lime
        Me.btnGrabarContraseña.LookAndFeel.SkinName = "Blueprint"
        Me.btnGrabarContraseña.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnGrabarContraseña.Margin = New System.Windows.Forms.Padding(0)
        Me.btnGrabarContraseña.Name = "btnGrabarContraseña"
        Me.btnGrabarContraseña.Size = New System.Drawing.Size(90, 28)
        Me.btnGrabarContraseña.TabIndex = 4
        Me.btnGrabarContraseña.Text = "Aceptar"
        Me.btnGrabarContraseña.ToolTip = "Save the configuration and exit"
        '
        'btnCancelar
        '
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancelar.Location = New System.Drawing.Point(9, 261)
        Me.btnCancelar.LookAndFeel.SkinMaskColor = System.Drawing.Color.Red
        Me.btnCancelar.LookAndFeel.SkinName = "Blueprint"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(0)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(90, 28)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Cancelar"
        '
        'TxtPassActual
        '
        Me.TxtPassActual.Location = New System.Drawing.Point(8, 32)
        Me.TxtPassActual.Name = "TxtPassActual"
        Me.TxtPassActual.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TxtPassActual.Properties.Appearance.Options.UseFont = True
        Me.TxtPassActual.Properties.Appearance.Options.UseTextOptions = True
        Me.TxtPassActual.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TxtPassActual.Size = New System.Drawing.Size(220, 20)
        Me.TxtPassActual.TabIndex = 1
        '
        'txtPassNew
        '
        Me.txtPassNew.Location = New System.Drawing.Point(8, 85)
        Me.txtPassNew.Name = "txtPassNew"
        Me.txtPassNew.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.txtPassNew.Properties.Appearance.Options.UseFont = True
        Me.txtPassNew.Properties.Appearance.Options.UseTextOptions = True
        Me.txtPassNew.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.txtPassNew.Size = New System.Drawing.Size(220, 20)
        Me.txtPassNew.TabIndex = 2
        '
        'TxtPassNewRepeat
        '
        Me.TxtPassNewRepeat.Location = New System.Drawing.Point(8, 136)
        Me.TxtPassNewRepeat.Name = "TxtPassNewRepeat"
        Me.TxtPassNewRepeat.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TxtPassNewRepeat.Properties.Appearance.Options.UseFont = True
        Me.TxtPassNewRepeat.Properties.Appearance.Options.UseTextOptions = True
        Me.TxtPassNewRepeat.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TxtPassNewRepeat.Size = New System.Drawing.Size(220, 20)
        Me.TxtPassNewRepeat.TabIndex = 3
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(8, 172)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(218, 65)
        Me.LabelControl2.TabIndex = 9
        Me.LabelControl2.Text = "- Mínimo 8 caracteres con un signo de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "puntuación y un número." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- No r" & _
            "epetir ninguna de las 3 últimas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "contraseñas usadas."
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(9, 16)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(119, 13)
        Me.LabelControl1.TabIndex = 10
        Me.LabelControl1.Text = "Contraseña Actual"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(10, 69)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(119, 13)
        Me.LabelControl3.TabIndex = 11
        Me.LabelControl3.Text = "Nueva Contraseña"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(10, 120)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(170, 13)
        Me.LabelControl4.TabIndex = 12
        Me.LabelControl4.Text = "Repetir Nueva Contraseña"
        '
        'frmCambiarContraseña
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(237, 298)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.TxtPassNewRepeat)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.txtPassNew)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.TxtPassActual)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnGrabarContraseña)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(253, 337)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(253, 337)
        Me.Name = "frmCambiarContraseña"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cambio de Contraseña"
        Me.TopMost = True
        CType(Me.TxtPassActual.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassNew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPassNewRepeat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnGrabarContraseña As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TxtPassActual As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassNew As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TxtPassNewRepeat As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
End Class
