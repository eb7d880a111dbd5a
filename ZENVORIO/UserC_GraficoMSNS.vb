' Builds two scatter charts of brand market share (MS, X axis) against network share (NS, Y axis)
' from the EficienciaRed rows stored for the current user, leaving out brand 'Otros'. The load
' handler queries the 'completo' rows, sets up the axes, and adds a diagonal reference line plus a
' point series bound to those rows. It then tags each point with a brand logo from the resources,
' or the brand name as text when no logo loads. A second chart of the 'seleccion' rows is built
' only when the options read from frmSeleccionRedSimulacion call for it; otherwise that chart is
' disposed and its panel hidden. The refresh button reruns the same handler, and the sender's name
' decides whether the wait text and chart titles are set.
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraCharts
Public Class UserC_GraficoMSNS

    Dim photos As New Dictionary(Of String, Image)

    ''' <summary>
    ''' These datasets are reassigned on every load and each holds a table named "Table"; the max
    ''' datasets hold a single row whose first column is the aggregate.
    ''' </summary>
    Dim Ds_completo As DataSet
    Dim Ds_completo_maxX As DataSet
    Dim Ds_seleccion_maxX As DataSet
    Dim Ds_completo_maxY As DataSet
    Dim Ds_seleccion_maxY As DataSet
    Dim Ds_seleccion As DataSet


    Private Sub UserC_MSNS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Sender is late-bound here, so any sender with a Name property works; when the refresh
        ' button reruns the load, this wait-form text is skipped.
        If sender.name <> "refreshButton" Then SplashScreenManager.Default.SetWaitFormDescription("Calculando Market Share" & vbNewLine & "y Network Share...")

        Try

            ' The rows are sorted by MS; the annotation loop below pairs row i with point i, which
            ' depends on this order.
            Ds_completo = PELRAVEL_Base.WebDs.MyReader("select * from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='completo' and marca<>'Otros' order by MS ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
            ' The one-row maximum of MS sets how far the diagonal reference line reaches along the
            ' X axis.
            Ds_completo_maxX = PELRAVEL_Base.WebDs.MyReader("select max(MS) from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='completo' and marca<>'Otros' ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
            Ds_completo_maxY = PELRAVEL_Base.WebDs.MyReader("select max(NS) from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='completo' and marca<>'Otros' ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

            ''COMPLETO
            ''''''AXIS
            Dim diagram As XYDiagram = TryCast(Me.ChartControl_Completo.Diagram, XYDiagram)
            ' The axes get the same setup as the selection chart below, so the two charts read
            ' alike.
            With diagram
                ''AxisX
                With .AxisX
                    .GridLines.Visible = True
                    .AutoScaleBreaks.Enabled = False
                    .Range.ScrollingRange.SideMarginsEnabled = True
                    .Range.SideMarginsEnabled = False
                    With .Title
                        ' The X title names the channel currently picked in the calculation combo,
                        ' so it follows that form's state at load time.
                        .Text = "Market Share (" & frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedItem() & ")"
                        .Visibility = DevExpress.Utils.DefaultBoolean.True
                    End With

                    .Label.TextPattern = "Market Share"
                    .Label.Visible = True
                    ' With the percent format and precision 2, a stored value of 0.1234 is shown
                    ' as 12.34%.
                    .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                    .NumericOptions.Precision = 2

                    .Logarithmic = False
                    .VisualRange.Auto = True
                End With

                ''AxisY
                With .AxisY
                    .GridLines.Visible = True
                    .Range.ScrollingRange.SideMarginsEnabled = True
                    .Range.SideMarginsEnabled = False

                    ' The Y title says whether the network share includes agents, following the
                    ' checkbox on the selection form.
                    If frmSeleccionRedSimulacion.chkMSNSAgentes.Checked Then
                        .Title.Text = "Network Share (con Agentes)"
                    Else
                        .Title.Text = "Network Share"
                    End If

                    With .Title
                        .Visibility = DevExpress.Utils.DefaultBoolean.True
                    End With

                    .Label.TextPattern = "Network Share"
                    .Label.Visible = True
                    .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                    .NumericOptions.Precision = 2
                    .Logarithmic = False
                    .VisualRange.Auto = True
                End With
                .Rotated = False
            End With
            With Me.ChartControl_Completo
                ' The point series added below has no data of its own; it draws its points from
                ' this table through its data members.
                .DataSource = Ds_completo.Tables("Table")

                'Primero Limpio los objetos del grafica
                While .Series.Count > 0
                    ' Series are removed before being added again, so a reload from the refresh
                    ' button does not duplicate "equilibrio" or "MARCA".
                    .Series.RemoveAt(0)
                End While


                ''SERIE 2: Equilibrio
                'Añadimos la serie
                .Series.Add("equilibrio", ViewType.Line)

                'La configuramos
                With .Series("equilibrio")

                    'Meto los datos
                    For i As Object = 0 To Math.Floor(Ds_completo_maxX.Tables("Table").Rows(0)(0) + 1) Step 1
                        ' Each point has equal argument and value, drawing the line where MS
                        ' equals NS; with a maximum MS of 0.35, Floor(1.35) is 1, giving points
                        ' (0,0) and (1,1).
                        .Points.Add(New SeriesPoint(i, {i}))
                    Next

                    'Configuro sólo las líneas
                    .ShowInLegend = False
                End With

                'SERIE 1: Datos
                'Añadimos la serie
                .Series.Add("MARCA", ViewType.Point)

                'Referenciamos la serie
                With .Series("MARCA")

                    'Le asignamos los DataMembers
                    .ArgumentDataMember = "MS"
                    ' Numerical scales on both axes place points by their MS and NS values rather
                    ' than as evenly spaced categories.
                    .ArgumentScaleType = ScaleType.Numerical
                    .ValueScaleType = ScaleType.Numerical
                    ' Values(0) is NS and Values(1) is MS.
                    .ValueDataMembers.AddRange(New String() {"NS", "MS"})

                    'Le ponemos formato a cada punto
                    Dim PayersView As PointSeriesView = TryCast(.View, PointSeriesView)
                    ' ValorMin is seeded from the first point, not from 0, so a minimum above zero
                    ' can be found; ValorMax starts at 0. With values 0.10 and 0.30 the scan gives
                    ' 0.10 and 0.30.
                    Dim ValorMax As Double = 0
                    Dim ValorMin As Double = 0
                    Dim AllSeriesPoints As SeriesPoint() = .Points.ToArray()
                    If AllSeriesPoints.Length > 0 Then
                        ValorMin = AllSeriesPoints(0).Values(1)
                        For Each point As SeriesPoint In AllSeriesPoints
                            If ValorMax < point.Values(1) Then ValorMax = point.Values(1)
                            If ValorMin > point.Values(1) Then ValorMin = point.Values(1)
                        Next point
                    End If

                    ' ColorEach gives each point its own color, but the annotation loop below sets
                    ' every brand point to black.
                    PayersView.ColorEach = True


                    ' Sort series points by argument in ascending order so they follow the row order of the data.
                    .SeriesPointsSortingKey = SeriesPointKey.Argument
                    ' Points are ordered by the argument, MS, lowest first.
                    .SeriesPointsSorting = SortingMode.Ascending
                End With

                ' Series(0) is "equilibrio", the first series added, so only the reference line
                ' has its labels hidden.
                ChartControl_Completo.Series(0).LabelsVisibility = DevExpress.Utils.DefaultBoolean.False

                ' Crosshair and tooltips are both turned off for this chart.
                ChartControl_Completo.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False
                ChartControl_Completo.ToolTipEnabled = False

                'Refrescamos el diagrama
                Application.DoEvents()
                ' Refresh data in the chart control.
                ChartControl_Completo.RefreshData()

                ' In the pattern, {A} is the point's argument (MS) and {V} is its value (NS).
                For Each serie As DevExpress.XtraCharts.Series In ChartControl_Completo.Series

                    serie.ToolTipPointPattern = "Market Share: {A}" & vbLf & "Network Share: {V}"

                    If serie.Name = "MARCA" Then
                        'Cargo las imagenes como anotaciones
                        Dim img As Bitmap
                        Try

                            ' Point i is matched to row i of the table; both are ordered by MS
                            ' ascending, the query by its ORDER BY and the series by its sorting
                            ' settings.
                            For i As Integer = 0 To serie.Points.Count - 1

                                Try
                                    ' The resource key is built from the database and the
                                    ' upper-cased brand, e.g. database X and brand abc give
                                    ' "Logo_X_ABC_115x115".
                                    img = My.Resources.ResourceManager.GetObject("Logo_" & Declaraciones.UserInfo.DataBase & "_" & Ds_completo.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper & "_115x115")
                                Catch ex As Exception
                                    ' A failed lookup or conversion is turned into Nothing, so
                                    ' that brand falls back to a text label instead of ending the
                                    ' loop.
                                    img = Nothing
                                End Try

                                If Not img Is Nothing Then
                                    ' The logo is scaled to 30%; a 115×115 image gives 34.5, which
                                    ' becomes 34 when converted to the Integer Size arguments.
                                    serie.Points(i).Annotations.AddImageAnnotation(Ds_completo.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper, New Bitmap(img, New Size(img.Width * 0.3, img.Height * 0.3)))
                                    ' The annotation is found again by the brand name given to it
                                    ' just above, and made draggable at run time so overlapping
                                    ' logos can be moved apart.
                                    CType(Me.ChartControl_Completo.AnnotationRepository.GetElementByName(Ds_completo.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper), ImageAnnotation).RuntimeMoving = True
                                Else
                                    ' Without a logo, the brand name is used both as the
                                    ' annotation's name and as its text.
                                    serie.Points(i).Annotations.AddTextAnnotation(Ds_completo.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper, Ds_completo.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper)
                                End If

                                ' Every brand point is drawn in black, whatever ColorEach
                                ' assigned.
                                serie.Points(i).Color = System.Drawing.ColorTranslator.FromHtml("#" & "000000")
                            Next


                        Catch ex As Exception
                            ' An error here ends annotation for the remaining points without a
                            ' message, and the chart still shows with whatever was already added.
                            Dim m As String = ex.Message
                        End Try
                    End If

                Next

                Dim chartTitle2 As DevExpress.XtraCharts.ChartTitle
                ' Index 2 of rgOperacion titles the chart with the chosen network and the filter
                ' text; any other index uses regionesDefectoMarca.
                If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                    Dim chartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
                    chartTitle1.Text = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                    chartTitle1.Indent = 0
                    chartTitle2 = chartTitle1
                Else
                    Dim chartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
                    chartTitle1.Text = frmSeleccionRedSimulacion.regionesDefectoMarca
                    chartTitle1.Indent = 0
                    chartTitle2 = chartTitle1
                End If
                ' Titles are not cleared like the series, so they are added only when not
                ' refreshing; otherwise each refresh would stack another title.
                If sender.name <> "refreshButton" Then Me.ChartControl_Completo.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {chartTitle2})


                .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
            End With

            ''COMPLETO+SELECCION
            If frmSeleccionRedSimulacion.strFiltro.Substring(4).Replace(",'", ", ").Replace("'", "").Replace(".", "") <> frmSeleccionRedSimulacion.regionesDefectoMarca And frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Or frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                ' These queries match the three above, but for the rows marked 'seleccion'.
                Ds_seleccion = PELRAVEL_Base.WebDs.MyReader("select * from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='seleccion' and marca<>'Otros' order by MS ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
                Ds_seleccion_maxX = PELRAVEL_Base.WebDs.MyReader("select max(MS) from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='seleccion' and marca<>'Otros' ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
                Ds_seleccion_maxY = PELRAVEL_Base.WebDs.MyReader("select max(NS) from " & Declaraciones.UserInfo.bbddVentas & ".dbo.EficienciaRed where ID_USUARIO='" & TextoSql(Declaraciones.UserInfo.IdUser) & "' and seleccion='seleccion' and marca<>'Otros' ", True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
                ''''''AXIS
                Dim diagramSeleccion As XYDiagram = TryCast(Me.ChartControl_Seleccion.Diagram, XYDiagram)
                ' The axis setup repeats the complete chart's, so both charts use the same titles,
                ' percent format and scaling.
                With diagramSeleccion
                    ''AxisX
                    With .AxisX
                        .GridLines.Visible = True
                        .AutoScaleBreaks.Enabled = False
                        .Range.ScrollingRange.SideMarginsEnabled = True
                        .Range.SideMarginsEnabled = False
                        With .Title
                            .Text = "Market Share (" & frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedItem() & ")"
                            .Visibility = DevExpress.Utils.DefaultBoolean.True
                        End With

                        .Label.TextPattern = "Market Share"
                        .Label.Visible = True
                        .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                        .NumericOptions.Precision = 2

                        .Logarithmic = False
                        .VisualRange.Auto = True
                    End With

                    ''AxisY
                    With .AxisY
                        .GridLines.Visible = True
                        .Range.ScrollingRange.SideMarginsEnabled = True
                        .Range.SideMarginsEnabled = False

                        If frmSeleccionRedSimulacion.chkMSNSAgentes.Checked Then
                            .Title.Text = "Network Share (con Agentes)"
                        Else
                            .Title.Text = "Network Share"
                        End If

                        With .Title
                            .Visibility = DevExpress.Utils.DefaultBoolean.True
                        End With

                        .Label.TextPattern = "Network Share"
                        .Label.Visible = True
                        .NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                        .NumericOptions.Precision = 2
                        .Logarithmic = False
                        .VisualRange.Auto = True
                    End With
                    .Rotated = False
                End With
                With Me.ChartControl_Seleccion
                    ' Binding to the selection table means this chart's points and annotations
                    ' come only from Ds_seleccion.
                    .DataSource = Ds_seleccion.Tables("Table")

                    'Primero Limpio los objetos del grafica
                    While .Series.Count > 0
                        .Series.RemoveAt(0)
                    End While


                    ''SERIE 2: Equilibrio
                    'Añadimos la serie
                    .Series.Add("equilibrio", ViewType.Line)

                    'La configuramos
                    With .Series("equilibrio")

                        'Meto los datos
                        For i As Object = 0 To Math.Floor(Ds_seleccion_maxX.Tables("Table").Rows(0)(0) + 1) Step 1
                            ' The reference line here runs to the selection's own maximum MS plus
                            ' one, so its length can differ from the complete chart's.
                            .Points.Add(New SeriesPoint(i, {i}))
                        Next

                        'Configuro sólo las líneas
                        .ShowInLegend = False
                    End With


                    'SERIE 1: Datos
                    'Añadimos la serie
                    .Series.Add("MARCA", ViewType.Point)

                    'Referenciamos la serie
                    With .Series("MARCA")

                        'Le asignamos los DataMembers
                        .ArgumentDataMember = "MS"
                        .ArgumentScaleType = ScaleType.Numerical
                        .ValueScaleType = ScaleType.Numerical
                        ' The same NS and MS value members are used as in the complete chart.
                        .ValueDataMembers.AddRange(New String() {"NS", "MS"})

                        'Le ponemos formato a cada punto
                        Dim PayersView As PointSeriesView = TryCast(.View, PointSeriesView)
                        Dim ValorMax As Double = 0
                        Dim ValorMin As Double = 0
                        Dim AllSeriesPoints As SeriesPoint() = .Points.ToArray()
                        If AllSeriesPoints.Length > 0 Then
                            ValorMin = AllSeriesPoints(0).Values(1)
                            For Each point As SeriesPoint In AllSeriesPoints
                                If ValorMax < point.Values(1) Then ValorMax = point.Values(1)
                                If ValorMin > point.Values(1) Then ValorMin = point.Values(1)
                            Next point
                        End If

                        PayersView.ColorEach = True

                        ' Sort series points by argument in ascending order so they follow the row order of the data.
                        .SeriesPointsSortingKey = SeriesPointKey.Argument
                        .SeriesPointsSorting = SortingMode.Ascending

                        'Refrescamos el diagrama
                        ChartControl_Seleccion.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False
                        ' RefreshData is called before the annotation loop, which reads
                        ' serie.Points by index.
                        ChartControl_Seleccion.ToolTipEnabled = False
                        ' Refresh data in the chart control.
                        ChartControl_Seleccion.RefreshData()

                        For Each serie As DevExpress.XtraCharts.Series In ChartControl_Seleccion.Series

                            serie.ToolTipPointPattern = "Market Share: {A}" & vbLf & "Network Share: {V}"

                            ' Only "equilibrio" and "MARCA" exist in this chart, so this test
                            ' picks the same series as the name check in the complete chart.
                            If serie.Name <> "equilibrio" Then
                                'Cargo las imagenes como anotaciones
                                Dim img As Bitmap
                                Try

                                    For i As Integer = 0 To serie.Points.Count - 1

                                        Try
                                            ' The logo key and the row pairing follow the complete
                                            ' chart, but rows come from Ds_seleccion.
                                            img = My.Resources.ResourceManager.GetObject("Logo_" & Declaraciones.UserInfo.DataBase & "_" & Ds_seleccion.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper & "_115x115")
                                        Catch ex As Exception
                                            img = Nothing
                                        End Try

                                        If Not img Is Nothing Then
                                            serie.Points(i).Annotations.AddImageAnnotation(Ds_seleccion.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper, New Bitmap(img, New Size(img.Width * 0.3, img.Height * 0.3)))
                                            CType(Me.ChartControl_Seleccion.AnnotationRepository.GetElementByName(Ds_seleccion.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper), ImageAnnotation).RuntimeMoving = True
                                        Else
                                            serie.Points(i).Annotations.AddTextAnnotation(Ds_seleccion.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper, Ds_seleccion.Tables("Table").Rows(i).Item("MARCA").ToString().ToUpper)
                                        End If

                                        serie.Points(i).Color = System.Drawing.ColorTranslator.FromHtml("#" & "000000")

                                    Next


                                Catch ex As Exception
                                    Dim m As String = ex.Message
                                End Try
                            End If

                        Next
                    End With

                    Dim chartTitle2 As DevExpress.XtraCharts.ChartTitle
                    ' Unlike the complete chart, index 2 takes the network from cmbRedesSim and
                    ' other indexes use strFiltro as the title.
                    If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then
                        Dim chartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
                        chartTitle1.Text = "Red: " + frmSeleccionRedSimulacion.cmbRedesSim.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                        chartTitle1.Indent = 0
                        chartTitle2 = chartTitle1
                    Else
                        Dim chartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
                        chartTitle1.Text = frmSeleccionRedSimulacion.strFiltro
                        chartTitle1.Indent = 0
                        chartTitle2 = chartTitle1
                    End If
                    If sender.name <> "refreshButton" Then Me.ChartControl_Seleccion.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {chartTitle2})
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                End With


            Else
                ' When no selection chart is wanted, it is disposed and the splitter shows only
                ' Panel1, so the complete chart fills the control.
                Me.ChartControl_Seleccion.Dispose()
                SplitContainerControl1.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
            End If


        Catch ex As Exception
            ' Any failure in the queries or chart setup ends the load here with a message, and
            ' later steps, including the selection chart, are skipped.
            MessageBox.Show("Error cargando gráfico: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try



    End Sub



    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The refresh button stays 10 pixels from the top and right edges; at width 800 with a
        ' 75-pixel button it sits at X 715.
        Me.refreshButton.Location = New Point(Me.Size.Width - Me.refreshButton.Width - 10, 10)
    End Sub

    Private Sub refreshButton_Click(sender As Object, e As EventArgs) Handles refreshButton.Click
        ' This reruns the whole load with the button as sender, which skips the wait text and the
        ' charts' titles.
        Me.UserC_MSNS_Load(sender, e)
    End Sub

    Private Shared Function TextoSql(ByVal valor As String) As String
        ' Each single quote is doubled so the value can sit inside the quoted SQL literals above;
        ' "a'b" becomes "a''b".
        Return Replace(valor, "'", "''")
    End Function
End Class
