<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChartfx
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChartfx))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FatTabCnt = New FarsiLibrary.Win.FATabStrip()
        CType(Me.FatTabCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Name = "ContextMenu1"
        Me.ContextMenu1.ShowImageMargin = False
        Me.ContextMenu1.Size = New System.Drawing.Size(36, 4)
        '
        'FatTabCnt
        '
        Me.FatTabCnt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FatTabCnt.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FatTabCnt.Location = New System.Drawing.Point(0, 0)
        Me.FatTabCnt.Name = "FatTabCnt"
        Me.FatTabCnt.Size = New System.Drawing.Size(1010, 689)
        Me.FatTabCnt.TabIndex = 51
        Me.FatTabCnt.Text = "FaTabStrip1"
        '
        'frmChartfx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1010, 689)
        Me.Controls.Add(Me.FatTabCnt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChartfx"
        Me.Text = "Gráficos {PELRAVEL OnLine}"
        CType(Me.FatTabCnt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FatTabCnt As FarsiLibrary.Win.FATabStrip
End Class
