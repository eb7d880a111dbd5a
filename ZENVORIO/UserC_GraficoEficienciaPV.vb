' Builds one or two line charts of efficiency against distance in minutes, using rows of
' VENTAS_POR_CLASE_PV for the current user with distance up to 60. The upper chart always plots
' the 'Base' rows, split by clase 1 and clase 0, plus a thicker 'Media Base' line. The lower chart
' plots the 'Seleccion' rows against the same 'Media Base' data, and only when the selection
' filter differs from regionesDefectoMarca; otherwise that chart is disposed. Both charts read
' their settings from frmSeleccionRedSimulacion and reuse one DataSet variable. Each chart sits in
' its own Try, so a failure in one still lets the other load.
Imports PELRAVEL_Base

Public Class UserC_GraficoEficienciaPV

    ''' <summary>
    ''' Doubles every single quote so the value can be placed inside a quoted SQL literal; for
    ''' example a'b becomes a''b. The user id goes into each query through this before
    ''' concatenation.
    ''' </summary>
    Private Function TextoSql(valor As Object) As String
        Return Replace(CStr(valor), "'", "''")
    End Function

    ''' <summary>
    ''' The wait-form text is set first so the user sees what is being generated during the queries
    ''' that follow.
    ''' </summary>
    Private Sub UserC_GraficoEficienciaPV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim ds As New DataSet

        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Generando gráfico de Eficiencia" + vbNewLine + "por Punto de Venta...")

        Try
            ' TryCast yields Nothing if the chart's diagram is not an XYDiagram; the next With
            ' would then throw, and the Catch below reports it.
            Dim ConDiagram As DevExpress.XtraCharts.XYDiagram = TryCast(ChartControl_Completo.Diagram, DevExpress.XtraCharts.XYDiagram)

            'EJE X
            With ConDiagram.AxisX
                .AutoScaleBreaks.Enabled = False
                .GridLines.Visible = True
                .Range.ScrollingRange.SideMarginsEnabled = True
                .Range.SideMarginsEnabled = True
                .Title.Text = "Distancia (minutos)"
                .Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .Label.TextPattern = "Distancia"
                .Label.Visible = True
                .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                .NumericOptions.Precision = 2
                .Logarithmic = False
            End With

            'EJE Y
            With ConDiagram.AxisY
                .Range.ScrollingRange.SideMarginsEnabled = True
                .Range.SideMarginsEnabled = True
                .Title.Text = "Eficiencia"
                .Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .Label.TextPattern = "Eficiencia"
                .Label.Visible = True
                .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                .NumericOptions.Precision = 2
                .Logarithmic = False

                'LINEA CONSTANTE
                If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then

                    Dim XAxis1 As New DevExpress.XtraCharts.ConstantLine
                    ' The line's position is set as the string "1", read on the Y axis scale, so
                    ' it marks efficiency equal to 1.
                    XAxis1.AxisValueSerializable = "1"
                    XAxis1.Name = "Eficiencia Exigible"
                    XAxis1.Color = Drawing.Color.FromArgb(0, 192, 0)

                    .ConstantLines.AddRange(New DevExpress.XtraCharts.ConstantLine() {XAxis1})
                End If

            End With

            ConDiagram.Rotated = False

            'BORAMOS SERIES
            With ChartControl_Completo
                ' Removes any series already on the control, such as those from the designer, so
                ' only the three series added below appear.
                Do While .Series.Count > 0
                    .Series.RemoveAt(0)
                Loop

                'LEEMOS DATOS DE MR para superior a 1
                ds = WebDs.MyReader("select Distancia, eficiencia from " + Declaraciones.UserInfo.bbddVentas + ".dbo.VENTAS_POR_CLASE_PV where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and clase=1 and seleccion='Base' and distancia<=60", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

                .Series.Add("Eficiencia media superior a 1", DevExpress.XtraCharts.ViewType.Line)
                ' The series is fetched again by the name just given to Add, so the name in both
                ' calls must match exactly.
                Dim ser As DevExpress.XtraCharts.Series = .Series("Eficiencia media superior a 1")
                ser.DataSource = ds.Tables("Table")
                ser.ArgumentDataMember = "Distancia"
                ' Eficiencia is listed first, so it becomes the plotted value; Distancia, the
                ' second value member, is only carried along.
                ser.ValueDataMembers.AddRange(New String() {"Eficiencia", "Distancia"})

                Dim view As DevExpress.XtraCharts.SeriesViewBase = ser.View

                ' Value_1 refers to the first value member, so points are ordered by ascending
                ' Eficiencia rather than by distance.
                ser.SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Value_1
                ser.SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending

                ser = Nothing

                'LEEMOS DATOS DE MR para media BASE
                ds = WebDs.MyReader("select Distancia, CONVERT(decimal(10,2),Eficiencia) Eficiencia from " + Declaraciones.UserInfo.bbddVentas + ".dbo.VENTAS_POR_CLASE_PV where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='Media Base'  and distancia<=60", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

                Dim nombreSeries As String = "Media"

                .Series.Add(nombreSeries, DevExpress.XtraCharts.ViewType.Line)
                Dim ser1 As DevExpress.XtraCharts.Series = .Series(nombreSeries)
                ser1.DataSource = ds.Tables("Table")
                ser1.ArgumentDataMember = "Distancia"
                ser1.ValueDataMembers.AddRange(New String() {"Eficiencia", "Distancia"})

                Dim view1 As DevExpress.XtraCharts.SeriesViewBase = ser1.View

                ser1.SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Value_1
                ser1.SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending

                'grosor de la serie 
                Dim ll As DevExpress.XtraCharts.LineSeriesView = ser1.View
                ll.LineStyle.Thickness = 5

                ser1 = Nothing

                'LEEMOS DATOS DE MR para inferior 1
                ds = WebDs.MyReader("select Distancia, eficiencia from " + Declaraciones.UserInfo.bbddVentas + ".dbo.VENTAS_POR_CLASE_PV where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and clase=0 and seleccion='Base'  and distancia<=60", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

                .Series.Add("Eficiencia media inferior a 1", DevExpress.XtraCharts.ViewType.Line)
                Dim ser2 As DevExpress.XtraCharts.Series = .Series("Eficiencia media inferior a 1")
                ser2.DataSource = ds.Tables("Table")
                ser2.ArgumentDataMember = "Distancia"
                ser2.ValueDataMembers.AddRange(New String() {"Eficiencia", "Distancia"})

                Dim view2 As DevExpress.XtraCharts.SeriesViewBase = ser2.View

                ser2.SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Value_1
                ser2.SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending

                ser2 = Nothing

                'Caja con DATOS

                .CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False
                .ToolTipEnabled = DevExpress.Utils.DefaultBoolean.True

                For Each serie As DevExpress.XtraCharts.Series In .Series

                    ' {A} is each point's argument (Distancia) and {V} its value (Eficiencia),
                    ' shown on two lines.
                    serie.ToolTipPointPattern = "Distancia: {A}" & vbLf & "Eficiencia: {V}"
                    serie.LabelsVisibility = DevExpress.Utils.DefaultBoolean.True

                Next
                'Título de grafica
                Dim ChartTitle As New DevExpress.XtraCharts.ChartTitle()
                ' The title joins the selected network from cmbRedes with the default region text
                ' regionesDefectoMarca.
                ChartTitle.Text = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + frmSeleccionRedSimulacion.regionesDefectoMarca
                ChartTitle.Indent = 0
                ChartControl_Completo.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle})

                .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
            End With
        Catch ex As Exception
            ' The error is only shown to the user; the method then goes on to the second chart.
            MessageBox.Show("Error cargando gráfico: " + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'SEGUNDO GRÁFICO
        If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") <> frmSeleccionRedSimulacion.regionesDefectoMarca Then
            Try
                Dim ConDiagram As DevExpress.XtraCharts.XYDiagram = TryCast(ChartControl_Seleccion.Diagram, DevExpress.XtraCharts.XYDiagram)

                'EJE X
                With ConDiagram.AxisX
                    .AutoScaleBreaks.Enabled = False
                    .GridLines.Visible = True
                    .Range.ScrollingRange.SideMarginsEnabled = True
                    .Range.SideMarginsEnabled = True
                    .Title.Text = "Distancia (minutos)"
                    .Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                    .Label.TextPattern = "Distancia"
                    .Label.Visible = True
                    .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                    .NumericOptions.Precision = 2
                    .Logarithmic = False
                End With

                'EJE Y
                With ConDiagram.AxisY
                    .Range.ScrollingRange.SideMarginsEnabled = True
                    .Range.SideMarginsEnabled = True
                    .Title.Text = "Eficiencia"
                    .Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                    .Label.TextPattern = "Eficiencia"
                    .Label.Visible = True
                    .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                    .NumericOptions.Precision = 2
                    .Logarithmic = False

                    'LINEA CONSTANTE
                    If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then

                        Dim XAxis1 As New DevExpress.XtraCharts.ConstantLine
                        XAxis1.AxisValueSerializable = "1"
                        XAxis1.Name = "Eficiencia Exigible"
                        XAxis1.Color = Drawing.Color.FromArgb(0, 192, 0)

                        .ConstantLines.AddRange(New DevExpress.XtraCharts.ConstantLine() {XAxis1})
                    End If

                End With

                ConDiagram.Rotated = False

                'BORAMOS SERIES
                With ChartControl_Seleccion
                    Do While .Series.Count > 0
                        .Series.RemoveAt(0)
                    Loop

                    'LEEMOS DATOS DE MR para superior a 1
                    ds = WebDs.MyReader("select Distancia, eficiencia from " + Declaraciones.UserInfo.bbddVentas + ".dbo.VENTAS_POR_CLASE_PV where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and clase=1 and seleccion='Seleccion'  and distancia<=60", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

                    .Series.Add("Eficiencia media superior a 1", DevExpress.XtraCharts.ViewType.Line)
                    Dim ser As DevExpress.XtraCharts.Series = .Series("Eficiencia media superior a 1")
                    ser.DataSource = ds.Tables("Table")
                    ser.ArgumentDataMember = "Distancia"
                    ser.ValueDataMembers.AddRange(New String() {"Eficiencia", "Distancia"})

                    Dim view As DevExpress.XtraCharts.SeriesViewBase = ser.View

                    ser.SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Value_1
                    ser.SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending

                    ser = Nothing

                    'LEEMOS DATOS DE MR para media BASE
                    ds = WebDs.MyReader("select Distancia, CONVERT(decimal(10,2),Eficiencia) Eficiencia from " + Declaraciones.UserInfo.bbddVentas + ".dbo.VENTAS_POR_CLASE_PV where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='Media Base'  and distancia<=60", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

                    Dim nombreSeries As String = "Media Nacional"

                    .Series.Add(nombreSeries, DevExpress.XtraCharts.ViewType.Line)
                    Dim ser1 As DevExpress.XtraCharts.Series = .Series(nombreSeries)
                    ser1.DataSource = ds.Tables("Table")
                    ser1.ArgumentDataMember = "Distancia"
                    ser1.ValueDataMembers.AddRange(New String() {"Eficiencia", "Distancia"})

                    Dim view1 As DevExpress.XtraCharts.SeriesViewBase = ser1.View

                    ser1.SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Value_1
                    ser1.SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending

                    'grosor de la serie 
                    Dim ll As DevExpress.XtraCharts.LineSeriesView = ser1.View
                    ll.LineStyle.Thickness = 5

                    ser1 = Nothing

                    'LEEMOS DATOS DE MR para inferior 1
                    ds = WebDs.MyReader("select Distancia, eficiencia from " + Declaraciones.UserInfo.bbddVentas + ".dbo.VENTAS_POR_CLASE_PV where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and clase=0 and seleccion='Seleccion'  and distancia<=60", True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

                    .Series.Add("Eficiencia media inferior a 1", DevExpress.XtraCharts.ViewType.Line)
                    Dim ser2 As DevExpress.XtraCharts.Series = .Series("Eficiencia media inferior a 1")
                    ser2.DataSource = ds.Tables("Table")
                    ser2.ArgumentDataMember = "Distancia"
                    ser2.ValueDataMembers.AddRange(New String() {"Eficiencia", "Distancia"})

                    Dim view2 As DevExpress.XtraCharts.SeriesViewBase = ser2.View

                    ser2.SeriesPointsSortingKey = DevExpress.XtraCharts.SeriesPointKey.Value_1
                    ser2.SeriesPointsSorting = DevExpress.XtraCharts.SortingMode.Ascending

                    ser2 = Nothing

                    'Caja con DATOS

                    .CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False
                    .ToolTipEnabled = DevExpress.Utils.DefaultBoolean.True

                    For Each serie As DevExpress.XtraCharts.Series In .Series

                        serie.ToolTipPointPattern = "Distancia: {A}" & vbLf & "Eficiencia: {V}"
                        serie.LabelsVisibility = DevExpress.Utils.DefaultBoolean.True

                    Next
                    'Título de grafica
                    Dim ChartTitle As New DevExpress.XtraCharts.ChartTitle()
                    ' The raw strFiltro is the title, not the normalized form used in the
                    ' comparison above.
                    ChartTitle.Text = frmSeleccionRedSimulacion.strFiltro
                    ChartTitle.Indent = 0
                    ChartControl_Seleccion.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle})

                    .Legend.Visible = True
                End With

            Catch ex As Exception
                MessageBox.Show("Error cargando gráfico: " + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' With no distinct selection, the lower chart is disposed instead of being left empty.
            ChartControl_Seleccion.Dispose()

            ' The upper chart docks to fill the space left by the removed lower chart.
            ChartControl_Completo.Dock = DockStyle.Fill
        End If
    End Sub

    Private Sub ChartControl_Seleccion_Click(sender As Object, e As EventArgs) Handles ChartControl_Seleccion.Click

    End Sub
End Class
