' Shows a circular progress indicator in one of two ways. In the first, mostrarProgressChart
' copies its arguments into the module properties and starts a background STA thread. That thread
' builds its own form and animates the bar from 0 to 100 until ocultarProgressChart() signals
' cancelProgress, then sets progressIsCanceled. In the second, mostrarProgressChartWithP fills a
' caller-supplied form on the calling thread. The caller then drives that form with
' valorProgressChartWithP and textoProgressChartWithP and closes it with
' ocultarProgressChart(frm). Both paths write the same _size, _thickness and _mostrarPorcentaje
' properties, so a second call overwrites values the first may still read.
Imports System.Drawing.Drawing2D.GraphicsPath
Imports DevExpress.XtraEditors

Public Module startProgressChart
    ''' <summary>
    ''' ocultarProgressChart() sets this to stop the worker loop, and mostrarProgressChart resets it
    ''' before each new thread starts.
    ''' </summary>
    Public cancelProgress As New System.Threading.ManualResetEvent(False)
    ''' <summary>
    ''' The worker sets this after leaving its loop and before its Using blocks dispose the form, so
    ''' callers can wait on it to know the indicator is ending.
    ''' </summary>
    Public progressIsCanceled As New System.Threading.ManualResetEvent(False)
    ''' <summary>
    ''' These properties carry settings to the worker thread, whose entry point takes no arguments;
    ''' they must be assigned before the thread starts.
    ''' </summary>
    Public Property _mostrarPorcentaje As Boolean
    Public Property _size As Integer = 245
    Public Property _thickness As Integer = 50
    Public Property _frmParent As XtraForm = Nothing
    Public Property _texto As String = Nothing
    ''' <summary>
    ''' Runs on the worker thread: it builds form, panel and control, loops until cancelled, and the
    ''' nested Using blocks then dispose all three.
    ''' </summary>
    Private Sub empezarProgressBarThread()

        Using frmParent As New XtraForm()
            Dim panel = New XtraPanel() With {.Size = New Size(_size, _size)}
            Using (panel)
                Dim ps01 = New UserControl1() With {.Dock = DockStyle.Fill}

                Using (ps01)
                    panel.Controls.Add(ps01)
                    frmParent.Controls.Add(panel)

                    With ps01.CircleProgressBar_Target
                        .Size = New Size(_size, _size)

                        ' The fonts stay referenced by the bar, so they are disposed only when the
                        ' form's Disposed event fires.
                        Dim numFont As New Font("Arial", 40, FontStyle.Bold, GraphicsUnit.Pixel)
                        Dim unitFont As New Font("Arial", 20, FontStyle.Bold, GraphicsUnit.Pixel)
                        .Num.Font = numFont
                        .Unit.Font = unitFont
                        AddHandler frmParent.Disposed, Sub()
                                                           numFont.Dispose()
                                                           unitFont.Dispose()
                                                       End Sub

                        .Value = 0
                        .mostrarPorcentaje = _mostrarPorcentaje
                        .Thickness = _thickness
                    End With

                    With frmParent
                        .ControlBox = False
                        .ShowInTaskbar = False
                        .TopMost = True
                        .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow

                        ' The label sits 10 px right of the bar, and the width adds room for it;
                        ' for example, size 100 and label width 80 give 100 + 25 + 80 + 10 = 215.
                        If _texto IsNot Nothing Then
                            Dim texto As LabelControl = New LabelControl() With {.Left = _size + 10, .Top = 25}
                            Dim textoFont As New Font("Lucida Sans Unicode", 14, FontStyle.Regular, GraphicsUnit.Pixel)
                            texto.Font = textoFont
                            AddHandler frmParent.Disposed, Sub() textoFont.Dispose()
                            texto.Text = _texto
                            frmParent.Controls.Add(texto)
                            .Height = _size
                            .Width = _size + 25 + texto.Width + 10
                        Else
                            .Height = _size
                            .Width = _size + 25
                        End If
                        .TopMost = True
                        ' The form is shown before centering, using its final Width and Height; a
                        ' parent at Left 200 with Width 800 and a form Width 125 gives 200 + 675 /
                        ' 2 = 537.5, stored as 538.
                        .Show()
                        frmParent.Refresh()

                        If Not _frmParent Is Nothing Then
                            .Left = _frmParent.Left + (_frmParent.Width - .Width) / 2
                            .Top = _frmParent.Top + (_frmParent.Height - .Height) / 2
                        End If

                    End With
                    ' No Application.Run exists on this thread, so these DoEvents calls are what
                    ' pump its messages and keep the form painting.
                    Application.DoEvents()

                    ' WaitOne(0) polls without blocking, but cancellation is checked only after a
                    ' full 0–100 sweep, so stopping can take about 101 × 10 ms.
                    Do While cancelProgress.WaitOne(0, False) = False
                        For value As Integer = 0 To 100

                            ps01.CircleProgressBar_Target.Value = value

                            System.Threading.Thread.Sleep(10)
                            Application.DoEvents()
                        Next
                    Loop

                    If cancelProgress.WaitOne(0, False) Then
                        progressIsCanceled.Set()
                    End If
                End Using
            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Both events are reset before Start, so a signal left over from an earlier run cannot end the
    ''' new loop at once.
    ''' </summary>
    Public Sub mostrarProgressChart(value As Integer,
                              Optional frmParent As XtraForm = Nothing,
                              Optional size As Integer = 100,
                              Optional thickness As Integer = 10,
                              Optional mostrarPorcentaje As Boolean = False,
                              Optional texto As String = Nothing)
        _mostrarPorcentaje = mostrarPorcentaje
        _size = size
        _thickness = thickness
        _frmParent = frmParent
        _texto = texto
        Dim thrProgress As New System.Threading.Thread(AddressOf empezarProgressBarThread)
        ' As a background thread it cannot keep the process alive, and STA is required for Windows
        ' Forms controls.
        thrProgress.IsBackground = True
        thrProgress.SetApartmentState(System.Threading.ApartmentState.STA)
        cancelProgress.Reset()
        progressIsCanceled.Reset()
        thrProgress.Start()

    End Sub

    ''' <summary>
    ''' Returns right away without waiting; the form closes on the worker thread later.
    ''' </summary>
    Public Sub ocultarProgressChart()
        cancelProgress.Set()
    End Sub

    ''' <summary>
    ''' Builds the indicator into the caller's form on the calling thread. The panel is added first
    ''' so it is Controls(0) and the label Controls(1), the positions the update helpers rely on.
    ''' Any exception is swallowed.
    ''' </summary>
    Public Sub mostrarProgressChartWithP(ByRef frm As XtraForm,
                                         ByVal value As Integer,
                                         Optional frmParent As XtraForm = Nothing,
                                         Optional size As Integer = 100,
                                         Optional thickness As Integer = 10,
                                         Optional mostrarPorcentaje As Boolean = True,
                                         Optional texto As String = Nothing)
        Try
            _mostrarPorcentaje = mostrarPorcentaje
            _size = size
            _thickness = thickness

            Dim panel = New XtraPanel() With {.Size = New Size(_size, _size)}
            Dim ps01 = New UserControl1() With {.Dock = DockStyle.Fill}
            panel.Controls.Add(ps01)
            frm.Controls.Add(panel)

            With ps01.CircleProgressBar_Target
                .Size = New Size(_size, _size)

                Dim numFont As New Font("Arial", 20, FontStyle.Bold, GraphicsUnit.Pixel)
                Dim unitFont As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
                .Num.Font = numFont
                .Unit.Font = unitFont
                AddHandler frm.Disposed, Sub()
                                             numFont.Dispose()
                                             unitFont.Dispose()
                                         End Sub

                .Value = value
                .mostrarPorcentaje = _mostrarPorcentaje
                .Thickness = _thickness
            End With

            With frm
                .LookAndFeel.SetSkinStyle("DevExpress Style")
                .ShowInTaskbar = False
                .ControlBox = False
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow

                ' This branch reads the texto parameter directly, not the _texto property.
                If texto IsNot Nothing Then
                    Dim txt As LabelControl = New LabelControl() With {.Left = _size + 10, .Top = 25}
                    Dim txtFont As New Font("Lucida Sans Unicode", 14, FontStyle.Regular, GraphicsUnit.Pixel)
                    txt.Font = txtFont
                    AddHandler frm.Disposed, Sub() txtFont.Dispose()
                    txt.Text = texto

                    frm.Controls.Add(txt)
                    .Height = _size
                    .Width = _size + 25 + txt.Width + 10
                Else
                    .Height = _size
                    .Width = _size + 25
                End If
                .TopMost = True
                .Show()
                frm.Refresh()

                If Not frmParent Is Nothing Then
                    .Left = frmParent.Left + (frmParent.Width - .Width) / 2
                    .Top = frmParent.Top + (frmParent.Height - .Height) / 2
                End If

                .Focus()
            End With

            Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Finds the bar through Controls(0) and its first child; a form laid out differently or
    ''' already disposed raises an error that is caught and ignored.
    ''' </summary>
    Public Sub valorProgressChartWithP(ByRef frm As XtraForm,
                                       value As Integer,
                                       Optional texto As String = Nothing)
        Try
            DirectCast(CType(frm.Controls(0), XtraPanel).Controls(0), UserControl1).CircleProgressBar_Target.Value = value
            If texto IsNot Nothing Then
                textoProgressChartWithP(frm, texto)
            End If
            frm.Refresh()
            Application.DoEvents()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs only when a second control exists. With size 100 the label Left is 110, so a label
    ''' width of 80 gives 110 + 25 + 80 = 215, the same width as at creation.
    ''' </summary>
    Public Sub textoProgressChartWithP(ByRef frm As XtraForm,
                                       ByVal texto As String)
        Try
            If frm.Controls.Count > 1 Then
                Dim txt As LabelControl = CType(frm.Controls(1), LabelControl)
                txt.Text = texto
                ' Derives the width from the label position set when the form was created.
                frm.Width = txt.Left + 25 + txt.Width
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Closing a form shown non-modally disposes it, which fires the Disposed handlers that free
    ''' its fonts.
    ''' </summary>
    Public Sub ocultarProgressChart(ByRef frm As XtraForm)
        frm.Close()
    End Sub
End Module
