<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTopN_Totals
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTopN_Totals))
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.ChkOthers = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCrossGroup = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.ChkOthers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCrossGroup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(3, 3)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(111, 23)
        Me.SimpleButton1.TabIndex = 0
        Me.SimpleButton1.Text = "Inicializar Top N"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape3, Me.LineShape2, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(321, 84)
        Me.ShapeContainer1.TabIndex = 1
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape3
        '
        Me.LineShape3.Name = "LineShape3"
        Me.LineShape3.X1 = 242
        Me.LineShape3.X2 = 242
        Me.LineShape3.Y1 = 79
        Me.LineShape3.Y2 = 5
        '
        'LineShape2
        '
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 3
        Me.LineShape2.X2 = 242
        Me.LineShape2.Y1 = 83
        Me.LineShape2.Y2 = 83
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 3
        Me.LineShape1.X2 = 242
        Me.LineShape1.Y1 = 79
        Me.LineShape1.Y2 = 79
        '
        'ChkOthers
        '
        Me.ChkOthers.Location = New System.Drawing.Point(142, 5)
        Me.ChkOthers.Name = "ChkOthers"
        Me.ChkOthers.Properties.Caption = "Mostrar ""Otros"""
        Me.ChkOthers.Size = New System.Drawing.Size(107, 19)
        Me.ChkOthers.TabIndex = 3
        '
        'chkCrossGroup
        '
        Me.chkCrossGroup.Location = New System.Drawing.Point(241, 5)
        Me.chkCrossGroup.Name = "chkCrossGroup"
        Me.chkCrossGroup.Properties.Caption = "Acum.grupo"
        Me.chkCrossGroup.Size = New System.Drawing.Size(107, 19)
        Me.chkCrossGroup.TabIndex = 4
        '
        'frmTopN_Totals
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 84)
        Me.Controls.Add(Me.chkCrossGroup)
        Me.Controls.Add(Me.ChkOthers)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTopN_Totals"
        Me.Text = "Top N values"
        Me.TopMost = True
        CType(Me.ChkOthers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCrossGroup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents ChkOthers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCrossGroup As DevExpress.XtraEditors.CheckEdit
End Class
