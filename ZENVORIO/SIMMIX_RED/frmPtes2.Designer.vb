Namespace SIMMIX_RED
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPtes2
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.grdConPtes = New DevExpress.XtraGrid.GridControl()
        Me.gvConPtes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.grdPVPtes = New DevExpress.XtraGrid.GridControl()
        Me.gvPVPtes = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.grdConPtes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvConPtes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.grdPVPtes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvPVPtes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(269, 362)
        Me.XtraTabControl1.TabIndex = 1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.grdConPtes)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(267, 337)
        Me.XtraTabPage1.Text = "Concesiones"
        '
        'grdConPtes
        '
        Me.grdConPtes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdConPtes.Location = New System.Drawing.Point(0, 0)
        Me.grdConPtes.MainView = Me.gvConPtes
        Me.grdConPtes.Name = "grdConPtes"
        Me.grdConPtes.Size = New System.Drawing.Size(267, 337)
        Me.grdConPtes.TabIndex = 1
        Me.grdConPtes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvConPtes})
        '
        'gvConPtes
        '
        Me.gvConPtes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvConPtes.GridControl = Me.grdConPtes
        Me.gvConPtes.Name = "gvConPtes"
        Me.gvConPtes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvConPtes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvConPtes.OptionsBehavior.Editable = False
        Me.gvConPtes.OptionsBehavior.ReadOnly = True
        Me.gvConPtes.OptionsCustomization.AllowRowSizing = True
        Me.gvConPtes.OptionsView.ShowGroupPanel = False
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.grdPVPtes)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(263, 334)
        Me.XtraTabPage2.Text = "Puntos de Venta"
        '
        'grdPVPtes
        '
        Me.grdPVPtes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPVPtes.Location = New System.Drawing.Point(0, 0)
        Me.grdPVPtes.MainView = Me.gvPVPtes
        Me.grdPVPtes.Name = "grdPVPtes"
        Me.grdPVPtes.Size = New System.Drawing.Size(263, 334)
        Me.grdPVPtes.TabIndex = 2
        Me.grdPVPtes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvPVPtes})
        '
        'gvPVPtes
        '
        Me.gvPVPtes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvPVPtes.GridControl = Me.grdPVPtes
        Me.gvPVPtes.Name = "gvPVPtes"
        Me.gvPVPtes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvPVPtes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvPVPtes.OptionsBehavior.Editable = False
        Me.gvPVPtes.OptionsBehavior.ReadOnly = True
        Me.gvPVPtes.OptionsCustomization.AllowRowSizing = True
        Me.gvPVPtes.OptionsView.ShowGroupPanel = False
        '
        'frmPtes2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(269, 362)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.LookAndFeel.SkinName = "Office 2013"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPtes2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Concesiones y puntos de venta pendientes"
        Me.TopMost = True
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.grdConPtes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvConPtes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.grdPVPtes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvPVPtes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grdConPtes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConPtes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents grdPVPtes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvPVPtes As DevExpress.XtraGrid.Views.Grid.GridView
End Class
End Namespace
