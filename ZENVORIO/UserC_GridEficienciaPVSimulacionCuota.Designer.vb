<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_GridEficienciaPVSimulacionCuota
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
        Me.grdEficienciaPV = New DevExpress.XtraGrid.GridControl()
        Me.grvEficienciaPV = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grdEficienciaPVSimulacion = New DevExpress.XtraGrid.GridControl()
        Me.grvEficienciaPVSimulacion = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.grdEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvEficienciaPV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdEficienciaPVSimulacion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvEficienciaPVSimulacion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdEficienciaPV
        '
        Me.grdEficienciaPV.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdEficienciaPV.Location = New System.Drawing.Point(0, 0)
        Me.grdEficienciaPV.MainView = Me.grvEficienciaPV
        Me.grdEficienciaPV.Name = "grdEficienciaPV"
        Me.grdEficienciaPV.Size = New System.Drawing.Size(774, 309)
        Me.grdEficienciaPV.TabIndex = 1
        Me.grdEficienciaPV.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvEficienciaPV})
        '
        'grvEficienciaPV
        '
        Me.grvEficienciaPV.GridControl = Me.grdEficienciaPV
        Me.grvEficienciaPV.Name = "grvEficienciaPV"
        Me.grvEficienciaPV.OptionsBehavior.Editable = False
        Me.grvEficienciaPV.OptionsFilter.DefaultFilterEditorView = DevExpress.XtraEditors.FilterEditorViewMode.VisualAndText
        Me.grvEficienciaPV.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.grvEficienciaPV.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvEficienciaPV.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvEficienciaPV.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        '
        'grdEficienciaPVSimulacion
        '
        Me.grdEficienciaPVSimulacion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.grdEficienciaPVSimulacion.Location = New System.Drawing.Point(0, 312)
        Me.grdEficienciaPVSimulacion.MainView = Me.grvEficienciaPVSimulacion
        Me.grdEficienciaPVSimulacion.Name = "grdEficienciaPVSimulacion"
        Me.grdEficienciaPVSimulacion.Size = New System.Drawing.Size(774, 340)
        Me.grdEficienciaPVSimulacion.TabIndex = 2
        Me.grdEficienciaPVSimulacion.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvEficienciaPVSimulacion})
        '
        'grvEficienciaPVSimulacion
        '
        Me.grvEficienciaPVSimulacion.GridControl = Me.grdEficienciaPVSimulacion
        Me.grvEficienciaPVSimulacion.Name = "grvEficienciaPVSimulacion"
        Me.grvEficienciaPVSimulacion.OptionsBehavior.Editable = False
        Me.grvEficienciaPVSimulacion.OptionsFilter.DefaultFilterEditorView = DevExpress.XtraEditors.FilterEditorViewMode.TextAndVisual
        Me.grvEficienciaPVSimulacion.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.grvEficienciaPVSimulacion.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvEficienciaPVSimulacion.OptionsSelection.ShowCheckBoxSelectorInGroupRow = DevExpress.Utils.DefaultBoolean.[False]
        Me.grvEficienciaPVSimulacion.OptionsSelection.ShowCheckBoxSelectorInPrintExport = DevExpress.Utils.DefaultBoolean.[False]
        '
        'UserC_GridEficienciaPVSimulacionCuota
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdEficienciaPVSimulacion)
        Me.Controls.Add(Me.grdEficienciaPV)
        Me.Name = "UserC_GridEficienciaPVSimulacionCuota"
        Me.Size = New System.Drawing.Size(774, 652)
        CType(Me.grdEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvEficienciaPV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdEficienciaPVSimulacion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvEficienciaPVSimulacion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdEficienciaPV As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvEficienciaPV As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdEficienciaPVSimulacion As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvEficienciaPVSimulacion As DevExpress.XtraGrid.Views.Grid.GridView

End Class
