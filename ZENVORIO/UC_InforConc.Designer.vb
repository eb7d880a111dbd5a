<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_InforConc
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.excelControl = New DevExpress.XtraSpreadsheet.SpreadsheetControl()
        Me.SuspendLayout()
        '
        'excelControl
        '
        Me.excelControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.excelControl.Location = New System.Drawing.Point(0, 0)
        Me.excelControl.Name = "excelControl"
        Me.excelControl.Options.TabSelector.Visibility = DevExpress.XtraSpreadsheet.SpreadsheetElementVisibility.Hidden
        Me.excelControl.Options.View.ShowPrintArea = False
        Me.excelControl.Options.View.ShowRowHeaders = False
        Me.excelControl.ReadOnly = True
        Me.excelControl.Size = New System.Drawing.Size(557, 381)
        Me.excelControl.TabIndex = 0
        '
        'UC_InforConc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.excelControl)
        Me.Name = "UC_InforConc"
        Me.Size = New System.Drawing.Size(557, 381)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents excelControl As DevExpress.XtraSpreadsheet.SpreadsheetControl

End Class
