<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_GraficoMSNS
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
        Dim PointSeriesView1 As DevExpress.XtraCharts.PointSeriesView = New DevExpress.XtraCharts.PointSeriesView()
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim PointSeriesView2 As DevExpress.XtraCharts.PointSeriesView = New DevExpress.XtraCharts.PointSeriesView()
        Dim PointSeriesView3 As DevExpress.XtraCharts.PointSeriesView = New DevExpress.XtraCharts.PointSeriesView()
        Dim XyDiagram2 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series3 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim PointSeriesView4 As DevExpress.XtraCharts.PointSeriesView = New DevExpress.XtraCharts.PointSeriesView()
        Dim Series4 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim PointSeriesView5 As DevExpress.XtraCharts.PointSeriesView = New DevExpress.XtraCharts.PointSeriesView()
        Dim PointSeriesView6 As DevExpress.XtraCharts.PointSeriesView = New DevExpress.XtraCharts.PointSeriesView()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.refreshButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ChartControl_Completo = New DevExpress.XtraCharts.ChartControl()
        Me.ChartControl_Seleccion = New DevExpress.XtraCharts.ChartControl()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.ChartControl_Completo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartControl_Seleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(PointSeriesView6, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.refreshButton)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.ChartControl_Completo)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.ChartControl_Seleccion)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(869, 700)
        Me.SplitContainerControl1.SplitterPosition = 300
        Me.SplitContainerControl1.TabIndex = 9
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'refreshButton
        '
        Me.refreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.refreshButton.ImageOptions.Image = Global.ZENVORIO.My.Resources.Resources.ic_data_usage_black_18dp
        Me.refreshButton.Location = New System.Drawing.Point(844, 0)
        Me.refreshButton.Name = "refreshButton"
        Me.refreshButton.Size = New System.Drawing.Size(25, 23)
        Me.refreshButton.TabIndex = 7
        '
        'ChartControl_Completo
        '
        XyDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.ChartControl_Completo.Diagram = XyDiagram1
        Me.ChartControl_Completo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl_Completo.Legend.Name = "Default Legend"
        Me.ChartControl_Completo.Location = New System.Drawing.Point(0, 0)
        Me.ChartControl_Completo.Name = "ChartControl_Completo"
        Me.ChartControl_Completo.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Zoom
        Series1.Name = "Series 1"
        Series1.View = PointSeriesView1
        Series2.Name = "Series 2"
        Series2.View = PointSeriesView2
        Me.ChartControl_Completo.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2}
        Me.ChartControl_Completo.SeriesTemplate.View = PointSeriesView3
        Me.ChartControl_Completo.Size = New System.Drawing.Size(869, 300)
        Me.ChartControl_Completo.TabIndex = 6
        '
        'ChartControl_Seleccion
        '
        XyDiagram2.AxisX.Title.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.[True]
        XyDiagram2.AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.[True]
        XyDiagram2.AxisX.Visibility = DevExpress.Utils.DefaultBoolean.[True]
        XyDiagram2.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram2.AxisY.VisibleInPanesSerializable = "-1"
        Me.ChartControl_Seleccion.Diagram = XyDiagram2
        Me.ChartControl_Seleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl_Seleccion.Legend.MarkerMode = DevExpress.XtraCharts.LegendMarkerMode.Marker
        Me.ChartControl_Seleccion.Legend.Name = "Default Legend"
        Me.ChartControl_Seleccion.Location = New System.Drawing.Point(0, 0)
        Me.ChartControl_Seleccion.Name = "ChartControl_Seleccion"
        Me.ChartControl_Seleccion.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Zoom
        Series3.Name = "Series 1"
        Series3.ToolTipSeriesPattern = ""
        Series3.View = PointSeriesView4
        Series4.Name = "Series 2"
        Series4.View = PointSeriesView5
        Me.ChartControl_Seleccion.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series3, Series4}
        Me.ChartControl_Seleccion.SeriesTemplate.View = PointSeriesView6
        Me.ChartControl_Seleccion.Size = New System.Drawing.Size(869, 395)
        Me.ChartControl_Seleccion.TabIndex = 9
        '
        'UserC_GraficoMSNS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "UserC_GraficoMSNS"
        Me.Size = New System.Drawing.Size(869, 700)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(XyDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl_Completo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XyDiagram2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(PointSeriesView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl_Seleccion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents ChartControl_Completo As DevExpress.XtraCharts.ChartControl
    Friend WithEvents ChartControl_Seleccion As DevExpress.XtraCharts.ChartControl
    Friend WithEvents refreshButton As DevExpress.XtraEditors.SimpleButton
End Class
