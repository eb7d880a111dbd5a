Imports DevExpress
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgressDialog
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgressDialog))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GrpProgress = New DevExpress.XtraEditors.GroupControl()
        Me.lblImage = New DevExpress.XtraEditors.LabelControl()
        Me.lblProgress = New DevExpress.XtraEditors.LabelControl()
        Me.pbrControl = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.GrpProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpProgress.SuspendLayout()
        CType(Me.pbrControl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Earth-48x48.png")
        '
        'GrpProgress
        '
        Me.GrpProgress.AppearanceCaption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpProgress.AppearanceCaption.Options.UseFont = True
        Me.GrpProgress.Controls.Add(Me.lblImage)
        Me.GrpProgress.Controls.Add(Me.lblProgress)
        Me.GrpProgress.Controls.Add(Me.pbrControl)
        Me.GrpProgress.Location = New System.Drawing.Point(2, 0)
        Me.GrpProgress.Name = "GrpProgress"
        Me.GrpProgress.Size = New System.Drawing.Size(368, 75)
        Me.GrpProgress.TabIndex = 4
        Me.GrpProgress.Text = "Titulo"
        '
        'lblImage
        '
        Me.lblImage.Appearance.ImageIndex = 0
        Me.lblImage.Appearance.ImageList = Me.ImageList1
        Me.lblImage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblImage.Location = New System.Drawing.Point(4, 25)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(48, 48)
        Me.lblImage.TabIndex = 6
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.Font = New System.Drawing.Font("Comic Sans MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Appearance.Options.UseFont = True
        Me.lblProgress.Location = New System.Drawing.Point(67, 26)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(131, 16)
        Me.lblProgress.TabIndex = 5
        Me.lblProgress.Text = "Extrayendo Datos....."
        '
        'pbrControl
        '
        Me.pbrControl.Location = New System.Drawing.Point(67, 47)
        Me.pbrControl.Name = "pbrControl"
        Me.pbrControl.Properties.PercentView = False
        Me.pbrControl.Size = New System.Drawing.Size(295, 21)
        Me.pbrControl.TabIndex = 4
        '
        'frmProgressDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 76)
        Me.ControlBox = False
        Me.Controls.Add(Me.GrpProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProgressDialog"
        Me.Text = "Upload"
        CType(Me.GrpProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpProgress.ResumeLayout(False)
        Me.GrpProgress.PerformLayout()
        CType(Me.pbrControl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GrpProgress As XtraEditors.GroupControl
    Friend WithEvents lblImage As XtraEditors.LabelControl
    Friend WithEvents lblProgress As XtraEditors.LabelControl
    Friend WithEvents pbrControl As XtraEditors.ProgressBarControl
End Class
