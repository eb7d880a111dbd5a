<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_gridTasasSimulacion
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
        Dim XyDiagram1 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Me.grdGeoTipos = New DevExpress.XtraGrid.GridControl()
        Me.grvGeotipos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.chartGeotipos = New DevExpress.XtraCharts.ChartControl()
        CType(Me.grdGeoTipos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvGeotipos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chartGeotipos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdGeoTipos
        '
        Me.grdGeoTipos.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdGeoTipos.Location = New System.Drawing.Point(0, 0)
        Me.grdGeoTipos.MainView = Me.grvGeotipos
        Me.grdGeoTipos.Name = "grdGeoTipos"
        Me.grdGeoTipos.Size = New System.Drawing.Size(774, 368)
        Me.grdGeoTipos.TabIndex = 1
        Me.grdGeoTipos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvGeotipos})
        '
        'grvGeotipos
        '
        Me.grvGeotipos.GridControl = Me.grdGeoTipos
        Me.grvGeotipos.Name = "grvGeotipos"
        Me.grvGeotipos.OptionsBehavior.Editable = False
        Me.grvGeotipos.OptionsCustomization.AllowFilter = False
        Me.grvGeotipos.OptionsFilter.AllowColumnMRUFilterList = False
        Me.grvGeotipos.OptionsFilter.AllowFilterEditor = False
        Me.grvGeotipos.OptionsFilter.AllowFilterIncrementalSearch = False
        Me.grvGeotipos.OptionsFilter.AllowMRUFilterList = False
        Me.grvGeotipos.OptionsFilter.AllowMultiSelectInCheckedFilterPopup = False
        Me.grvGeotipos.OptionsFilter.ShowAllTableValuesInCheckedFilterPopup = False
        Me.grvGeotipos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvGeotipos.OptionsView.ShowFooter = True
        '
        'chartGeotipos
        '
        Me.chartGeotipos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        XyDiagram1.PaneLayout.Direction = DevExpress.XtraCharts.PaneLayoutDirection.Vertical
        Me.chartGeotipos.Diagram = XyDiagram1
        Me.chartGeotipos.Location = New System.Drawing.Point(0, 368)
        Me.chartGeotipos.Name = "chartGeotipos"
        Me.chartGeotipos.PaletteName = "Concourse"
        Series1.Name = "Series 1"
        Series2.Name = "Series 2"
        Me.chartGeotipos.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2}
        Me.chartGeotipos.Size = New System.Drawing.Size(774, 284)
        Me.chartGeotipos.TabIndex = 2
        '
        'UserC_gridTasasSimulacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chartGeotipos)
        Me.Controls.Add(Me.grdGeoTipos)
        Me.Name = "UserC_gridTasasSimulacion"
        Me.Size = New System.Drawing.Size(774, 652)
        CType(Me.grdGeoTipos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvGeotipos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chartGeotipos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grdGeoTipos As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvGeotipos As DevExpress.XtraGrid.Views.Grid.GridView
    Public WithEvents chartGeotipos As DevExpress.XtraCharts.ChartControl

End Class
