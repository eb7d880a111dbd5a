<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_gridEficienciaPVCuota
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
        Me.grcEficienciaPV = New DevExpress.XtraGrid.GridControl()
        Me.grvEficienciaPV = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grcEficienciaConcesion = New DevExpress.XtraGrid.GridControl()
        Me.grvEficienciaConcesion = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        CType(Me.grcEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grcEficienciaConcesion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvEficienciaConcesion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grcEficienciaPV
        '
        Me.grcEficienciaPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grcEficienciaPV.Location = New System.Drawing.Point(0, 0)
        Me.grcEficienciaPV.MainView = Me.grvEficienciaPV
        Me.grcEficienciaPV.Name = "grcEficienciaPV"
        Me.grcEficienciaPV.Size = New System.Drawing.Size(774, 304)
        Me.grcEficienciaPV.TabIndex = 1
        Me.grcEficienciaPV.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvEficienciaPV})
        '
        'grvEficienciaPV
        '
        Me.grvEficienciaPV.GridControl = Me.grcEficienciaPV
        Me.grvEficienciaPV.Name = "grvEficienciaPV"
        Me.grvEficienciaPV.OptionsBehavior.Editable = False
        Me.grvEficienciaPV.OptionsView.ShowViewCaption = True
        Me.grvEficienciaPV.ViewCaption = "Eficiencia por Punto de Venta"
        '
        'grcEficienciaConcesion
        '
        Me.grcEficienciaConcesion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grcEficienciaConcesion.Location = New System.Drawing.Point(0, 0)
        Me.grcEficienciaConcesion.MainView = Me.grvEficienciaConcesion
        Me.grcEficienciaConcesion.Name = "grcEficienciaConcesion"
        Me.grcEficienciaConcesion.Size = New System.Drawing.Size(774, 338)
        Me.grcEficienciaConcesion.TabIndex = 6
        Me.grcEficienciaConcesion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvEficienciaConcesion})
        '
        'grvEficienciaConcesion
        '
        Me.grvEficienciaConcesion.GridControl = Me.grcEficienciaConcesion
        Me.grvEficienciaConcesion.Name = "grvEficienciaConcesion"
        Me.grvEficienciaConcesion.OptionsBehavior.Editable = False
        Me.grvEficienciaConcesion.OptionsView.ShowViewCaption = True
        Me.grvEficienciaConcesion.ViewCaption = "Eficiencia por Concesión"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.grcEficienciaConcesion)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.grcEficienciaPV)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(774, 652)
        Me.SplitContainerControl1.SplitterPosition = 338
        Me.SplitContainerControl1.TabIndex = 7
        '
        'UserC_gridEficienciaPVCuota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Name = "UserC_gridEficienciaPVCuota"
        Me.Size = New System.Drawing.Size(774, 652)
        CType(Me.grcEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grcEficienciaConcesion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvEficienciaConcesion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grcEficienciaPV As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvEficienciaPV As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grcEficienciaConcesion As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvEficienciaConcesion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl

End Class
