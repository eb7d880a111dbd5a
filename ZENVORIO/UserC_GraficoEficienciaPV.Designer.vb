<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserC_GraficoEficienciaPV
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
        Dim XyDiagram3 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series3 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim LineSeriesView3 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Dim Series4 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim LineSeriesView4 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Dim LineSeriesView5 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Dim XyDiagram4 As DevExpress.XtraCharts.XYDiagram = New DevExpress.XtraCharts.XYDiagram()
        Dim Series5 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim LineSeriesView6 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Dim Series6 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim LineSeriesView7 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Dim LineSeriesView8 As DevExpress.XtraCharts.LineSeriesView = New DevExpress.XtraCharts.LineSeriesView()
        Me.ChartControl_Completo = New DevExpress.XtraCharts.ChartControl()
        Me.ChartControl_Seleccion = New DevExpress.XtraCharts.ChartControl()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        CType(Me.ChartControl_Completo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChartControl_Seleccion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(XyDiagram4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(LineSeriesView8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChartControl_Completo
        '
        XyDiagram3.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram3.AxisY.VisibleInPanesSerializable = "-1"
        Me.ChartControl_Completo.Diagram = XyDiagram3
        Me.ChartControl_Completo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl_Completo.Legend.Name = "Default Legend"
        Me.ChartControl_Completo.Location = New System.Drawing.Point(0, 0)
        Me.ChartControl_Completo.Name = "ChartControl_Completo"
        Me.ChartControl_Completo.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Zoom
        Series3.Name = "Series 1"
        Series3.View = LineSeriesView3
        Series4.Name = "Series 2"
        Series4.View = LineSeriesView4
        Me.ChartControl_Completo.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series3, Series4}
        Me.ChartControl_Completo.SeriesTemplate.View = LineSeriesView5
        Me.ChartControl_Completo.Size = New System.Drawing.Size(834, 340)
        Me.ChartControl_Completo.TabIndex = 1
        '
        'ChartControl_Seleccion
        '
        XyDiagram4.AxisX.VisibleInPanesSerializable = "-1"
        XyDiagram4.AxisY.VisibleInPanesSerializable = "-1"
        Me.ChartControl_Seleccion.Diagram = XyDiagram4
        Me.ChartControl_Seleccion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl_Seleccion.Legend.Name = "Default Legend"
        Me.ChartControl_Seleccion.Location = New System.Drawing.Point(0, 0)
        Me.ChartControl_Seleccion.Name = "ChartControl_Seleccion"
        Me.ChartControl_Seleccion.OptionsPrint.SizeMode = DevExpress.XtraCharts.Printing.PrintSizeMode.Zoom
        Series5.Name = "Series 1"
        Series5.View = LineSeriesView6
        Series6.Name = "Series 2"
        Series6.View = LineSeriesView7
        Me.ChartControl_Seleccion.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series5, Series6}
        Me.ChartControl_Seleccion.SeriesTemplate.View = LineSeriesView8
        Me.ChartControl_Seleccion.Size = New System.Drawing.Size(834, 302)
        Me.ChartControl_Seleccion.TabIndex = 2
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Horizontal = False
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.ChartControl_Completo)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.ChartControl_Seleccion)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(834, 652)
        Me.SplitContainerControl1.SplitterPosition = 340
        Me.SplitContainerControl1.TabIndex = 3
        '
        'UserC_GraficoEficienciaPV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Name = "UserC_GraficoEficienciaPV"
        Me.Size = New System.Drawing.Size(834, 652)
        CType(XyDiagram3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl_Completo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(XyDiagram4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(LineSeriesView8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChartControl_Seleccion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChartControl_Completo As DevExpress.XtraCharts.ChartControl
    Friend WithEvents ChartControl_Seleccion As DevExpress.XtraCharts.ChartControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl

End Class
