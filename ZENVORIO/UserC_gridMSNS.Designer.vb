<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_gridMSNS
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
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.grdMSNSCompleto = New DevExpress.XtraGrid.GridControl()
        Me.grvMSNSCompleto = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grdMSNSSeleccion = New DevExpress.XtraGrid.GridControl()
        Me.grvMSNSSeleccion = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.grdMSNSCompleto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMSNSCompleto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMSNSSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvMSNSSeleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.grdMSNSCompleto)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.grdMSNSSeleccion)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(774, 652)
        Me.SplitContainerControl1.SplitterPosition = 322
        Me.SplitContainerControl1.TabIndex = 3
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'grdMSNSCompleto
        '
        Me.grdMSNSCompleto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMSNSCompleto.Location = New System.Drawing.Point(0, 0)
        Me.grdMSNSCompleto.MainView = Me.grvMSNSCompleto
        Me.grdMSNSCompleto.Name = "grdMSNSCompleto"
        Me.grdMSNSCompleto.Size = New System.Drawing.Size(774, 322)
        Me.grdMSNSCompleto.TabIndex = 2
        Me.grdMSNSCompleto.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMSNSCompleto})
        '
        'grvMSNSCompleto
        '
        Me.grvMSNSCompleto.GridControl = Me.grdMSNSCompleto
        Me.grvMSNSCompleto.Name = "grvMSNSCompleto"
        Me.grvMSNSCompleto.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditForm
        Me.grvMSNSCompleto.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Click
        Me.grvMSNSCompleto.OptionsEditForm.ActionOnModifiedRowChange = DevExpress.XtraGrid.Views.Grid.EditFormModifiedAction.Ignore
        Me.grvMSNSCompleto.OptionsEditForm.ShowOnDoubleClick = DevExpress.Utils.DefaultBoolean.[True]
        Me.grvMSNSCompleto.OptionsFilter.AllowColumnMRUFilterList = False
        Me.grvMSNSCompleto.OptionsFilter.AllowFilterEditor = False
        Me.grvMSNSCompleto.OptionsFilter.AllowFilterIncrementalSearch = False
        Me.grvMSNSCompleto.OptionsFilter.AllowMRUFilterList = False
        Me.grvMSNSCompleto.OptionsFilter.AllowMultiSelectInCheckedFilterPopup = False
        Me.grvMSNSCompleto.OptionsFilter.ShowAllTableValuesInCheckedFilterPopup = False
        Me.grvMSNSCompleto.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvMSNSCompleto.OptionsView.ShowFooter = True
        Me.grvMSNSCompleto.OptionsView.ShowViewCaption = True
        '
        'grdMSNSSeleccion
        '
        Me.grdMSNSSeleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMSNSSeleccion.EmbeddedNavigator.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdMSNSSeleccion.Location = New System.Drawing.Point(0, 0)
        Me.grdMSNSSeleccion.MainView = Me.grvMSNSSeleccion
        Me.grdMSNSSeleccion.Name = "grdMSNSSeleccion"
        Me.grdMSNSSeleccion.Size = New System.Drawing.Size(774, 325)
        Me.grdMSNSSeleccion.TabIndex = 3
        Me.grdMSNSSeleccion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvMSNSSeleccion})
        '
        'grvMSNSSeleccion
        '
        Me.grvMSNSSeleccion.GridControl = Me.grdMSNSSeleccion
        Me.grvMSNSSeleccion.Name = "grvMSNSSeleccion"
        Me.grvMSNSSeleccion.OptionsBehavior.Editable = False
        Me.grvMSNSSeleccion.OptionsCustomization.AllowFilter = False
        Me.grvMSNSSeleccion.OptionsFilter.AllowColumnMRUFilterList = False
        Me.grvMSNSSeleccion.OptionsFilter.AllowFilterEditor = False
        Me.grvMSNSSeleccion.OptionsFilter.AllowFilterIncrementalSearch = False
        Me.grvMSNSSeleccion.OptionsFilter.AllowMRUFilterList = False
        Me.grvMSNSSeleccion.OptionsFilter.AllowMultiSelectInCheckedFilterPopup = False
        Me.grvMSNSSeleccion.OptionsFilter.ShowAllTableValuesInCheckedFilterPopup = False
        Me.grvMSNSSeleccion.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvMSNSSeleccion.OptionsView.ShowFooter = True
        Me.grvMSNSSeleccion.OptionsView.ShowViewCaption = True
        '
        'UserC_gridMSNS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Name = "UserC_gridMSNS"
        Me.Size = New System.Drawing.Size(774, 652)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.grdMSNSCompleto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMSNSCompleto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMSNSSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvMSNSSeleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents grdMSNSCompleto As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvMSNSCompleto As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdMSNSSeleccion As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvMSNSSeleccion As DevExpress.XtraGrid.Views.Grid.GridView

End Class
