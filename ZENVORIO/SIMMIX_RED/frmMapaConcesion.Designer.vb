Namespace SIMMIX_RED
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapaConcesion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMapaConcesion))
        Me.grpControl = New DevExpress.XtraEditors.GroupControl()
        Me.MapCtrl = New DevExpress.XtraMap.MapControl()
        Me.btnActPos = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lblProvincia = New DevExpress.XtraEditors.LabelControl()
        Me.lblLocalidad = New DevExpress.XtraEditors.LabelControl()
        Me.lblCP = New DevExpress.XtraEditors.LabelControl()
        Me.lblDireccion = New DevExpress.XtraEditors.LabelControl()
        Me.ToggleSwitch = New DevExpress.XtraEditors.ToggleSwitch()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtlat = New DevExpress.XtraEditors.TextEdit()
        Me.txtlon = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.btnPingLATLON = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpControl.SuspendLayout()
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToggleSwitch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtlat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtlon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpControl
        '
        Me.grpControl.Controls.Add(Me.MapCtrl)
        Me.grpControl.Location = New System.Drawing.Point(166, 9)
        Me.grpControl.Name = "grpControl"
        Me.grpControl.Size = New System.Drawing.Size(656, 468)
        Me.grpControl.TabIndex = 16
        Me.grpControl.Text = "GroupControl1"
        '
        'MapCtrl
        '
        Me.MapCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapCtrl.Location = New System.Drawing.Point(2, 21)
        Me.MapCtrl.Name = "MapCtrl"
        Me.MapCtrl.NavigationPanelOptions.XCoordinatePattern = "{CP}{D:6}°"
        Me.MapCtrl.NavigationPanelOptions.YCoordinatePattern = "{CP}{D:6}°"
        Me.MapCtrl.Size = New System.Drawing.Size(652, 445)
        Me.MapCtrl.TabIndex = 1
        '
        'btnActPos
        '
        Me.btnActPos.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.btnActPos.ImageOptions.Image = CType(resources.GetObject("btnActPos.ImageOptions.Image"), System.Drawing.Image)
        Me.btnActPos.Location = New System.Drawing.Point(12, 443)
        Me.btnActPos.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.btnActPos.Name = "btnActPos"
        Me.btnActPos.Size = New System.Drawing.Size(128, 32)
        Me.btnActPos.TabIndex = 17
        Me.btnActPos.Text = "Guardar"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(8, 30)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(65, 13)
        Me.LabelControl1.TabIndex = 18
        Me.LabelControl1.Text = "PROVINCIA:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(8, 74)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(67, 13)
        Me.LabelControl2.TabIndex = 19
        Me.LabelControl2.Text = "LOCALIDAD:"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(8, 118)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(17, 13)
        Me.LabelControl3.TabIndex = 20
        Me.LabelControl3.Text = "CP:"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(7, 162)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl4.TabIndex = 21
        Me.LabelControl4.Text = "DIRECCIÓN:"
        '
        'lblProvincia
        '
        Me.lblProvincia.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblProvincia.Location = New System.Drawing.Point(8, 48)
        Me.lblProvincia.Name = "lblProvincia"
        Me.lblProvincia.Size = New System.Drawing.Size(125, 13)
        Me.lblProvincia.TabIndex = 22
        Me.lblProvincia.Text = "LabelControl5"
        '
        'lblLocalidad
        '
        Me.lblLocalidad.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblLocalidad.Location = New System.Drawing.Point(8, 92)
        Me.lblLocalidad.Name = "lblLocalidad"
        Me.lblLocalidad.Size = New System.Drawing.Size(125, 13)
        Me.lblLocalidad.TabIndex = 23
        Me.lblLocalidad.Text = "LabelControl5"
        '
        'lblCP
        '
        Me.lblCP.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblCP.Location = New System.Drawing.Point(8, 136)
        Me.lblCP.Name = "lblCP"
        Me.lblCP.Size = New System.Drawing.Size(125, 13)
        Me.lblCP.TabIndex = 24
        Me.lblCP.Text = "LabelControl5"
        '
        'lblDireccion
        '
        Me.lblDireccion.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblDireccion.Location = New System.Drawing.Point(7, 180)
        Me.lblDireccion.Name = "lblDireccion"
        Me.lblDireccion.Size = New System.Drawing.Size(126, 13)
        Me.lblDireccion.TabIndex = 25
        Me.lblDireccion.Text = "LabelControl5"
        '
        'ToggleSwitch
        '
        Me.ToggleSwitch.Location = New System.Drawing.Point(18, 413)
        Me.ToggleSwitch.Name = "ToggleSwitch"
        Me.ToggleSwitch.Properties.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.ToggleSwitch.Properties.Appearance.Options.UseForeColor = True
        Me.ToggleSwitch.Properties.OffText = "Off"
        Me.ToggleSwitch.Properties.OnText = "On"
        Me.ToggleSwitch.Size = New System.Drawing.Size(94, 24)
        Me.ToggleSwitch.TabIndex = 26
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(8, 394)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(118, 13)
        Me.LabelControl5.TabIndex = 27
        Me.LabelControl5.Text = "Mover manualmente"
        '
        'txtlat
        '
        Me.txtlat.EditValue = New Decimal(New Integer() {0, 0, 0, 65536})
        Me.txtlat.Location = New System.Drawing.Point(7, 263)
        Me.txtlat.Name = "txtlat"
        Me.txtlat.Size = New System.Drawing.Size(153, 20)
        Me.txtlat.TabIndex = 28
        '
        'txtlon
        '
        Me.txtlon.EditValue = New Decimal(New Integer() {0, 0, 0, 65536})
        Me.txtlon.Location = New System.Drawing.Point(8, 301)
        Me.txtlon.Name = "txtlon"
        Me.txtlon.Size = New System.Drawing.Size(152, 20)
        Me.txtlon.TabIndex = 29
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(8, 249)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(43, 13)
        Me.LabelControl6.TabIndex = 30
        Me.LabelControl6.Text = "Latitud:"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(8, 288)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(52, 13)
        Me.LabelControl7.TabIndex = 31
        Me.LabelControl7.Text = "Longitud:"
        '
        'btnPingLATLON
        '
        Me.btnPingLATLON.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.btnPingLATLON.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPingLATLON.Location = New System.Drawing.Point(8, 327)
        Me.btnPingLATLON.LookAndFeel.SkinName = "Office 2010 Blue"
        Me.btnPingLATLON.Name = "btnPingLATLON"
        Me.btnPingLATLON.Size = New System.Drawing.Size(152, 32)
        Me.btnPingLATLON.TabIndex = 32
        Me.btnPingLATLON.Text = "Localizar"
        '
        'frmMapaConcesion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 489)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnPingLATLON)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.LabelControl6)
        Me.Controls.Add(Me.txtlon)
        Me.Controls.Add(Me.txtlat)
        Me.Controls.Add(Me.LabelControl5)
        Me.Controls.Add(Me.ToggleSwitch)
        Me.Controls.Add(Me.lblDireccion)
        Me.Controls.Add(Me.lblCP)
        Me.Controls.Add(Me.lblLocalidad)
        Me.Controls.Add(Me.lblProvincia)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.btnActPos)
        Me.Controls.Add(Me.grpControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMapaConcesion"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Posición de la concesión"
        Me.TopMost = True
        CType(Me.grpControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpControl.ResumeLayout(False)
        CType(Me.MapCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToggleSwitch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtlat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtlon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grpControl As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnActPos As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblProvincia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLocalidad As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCP As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDireccion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents MapCtrl As DevExpress.XtraMap.MapControl
    Friend WithEvents ToggleSwitch As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtlat As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtlon As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnPingLATLON As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
