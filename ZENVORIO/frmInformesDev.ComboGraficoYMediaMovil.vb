Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid

Partial Public Class frmInformesDev

    ''' <summary>
    ''' Llena el combo de tipos de gráfico (ViewType) la primera vez que se activa el gráfico del
    ''' cubo Grid; sin tipo elegido, toma el de barras, con lo que CmbChart_SelectedIndexChanged
    ''' aplica la vista.
    ''' </summary>
    Private Sub CargarComboBox(ByVal Grid As PivotGridControl)
        If CmbChart.Properties.Items.Count = 0 Then
            For Each tipo As ViewType In [Enum].GetValues(GetType(ViewType))
                CmbChart.Properties.Items.Add(tipo)
            Next
        End If
        If CmbChart.SelectedIndex < 0 Then CmbChart.SelectedItem = ViewType.Bar
    End Sub

    ''' <summary>
    ''' Quita la media móvil de cada serie 2D y, si Mostrar, le añade una media móvil simple de
    ''' spinMedMov puntos.
    ''' </summary>
    Private Sub AñadirMedidaMovil(ByVal Mostrar As Boolean)
        For Each serie As Series In ChartDev.Series
            Dim xyView As XYDiagram2DSeriesViewBase = TryCast(serie.View, XYDiagram2DSeriesViewBase)
            If xyView Is Nothing Then Continue For
            For Each indicador As MovingAverage In xyView.Indicators.OfType(Of MovingAverage).ToList()
                xyView.Indicators.Remove(indicador)
            Next
            If Mostrar Then
                xyView.Indicators.Add(New SimpleMovingAverage("Media móvil " & serie.Name) With {.PointsCount = CInt(spinMedMov.Value)})
            End If
        Next
    End Sub

End Class
