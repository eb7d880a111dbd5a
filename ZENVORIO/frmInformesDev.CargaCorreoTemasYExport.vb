' Colours pivot-grid cells, formats percentage fields, shows cube information, handles form
' startup and shutdown, switches themes, and exports the active pivot grid to cube, Excel, HTML,
' CSV, PDF or text files, optionally attached to a mail draft. Most commands read the selected tab
' page into the shared DevTab field, ignore the tab captioned "Help", and treat that tab's first
' control as the PivotGridControl. The file exports share one flow: a save dialog opens in the
' folder stored in the DirInformes setting, the chosen folder is saved back, the grid is exported,
' and the file is opened through the shell. Cube metadata is one string of records separated by
' Chr(169), each split by Chr(170) into a name and a value; both the information dialog and the
' export footer parse it. Load registers the error handlers and disables the commands, and
' FormClosed removes the handlers and clears the open flag.
Imports System.IO
Imports System.Net.Mail
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Colours the three data fields by cell content. For "Dif. Cuotas", the " p" suffix is
    ''' stripped before parsing, so "-3 p" becomes -3 and gets the negative colour. "GOP" text is
    ''' parsed as is. In both fields, positive, negative and zero values each get a different
    ''' colour. "Gr" cells are drawn in Wingdings, and each of three character codes gets its own
    ''' colour. If the text cannot be parsed, the empty Catch leaves the cell with its default look.
    ''' </summary>
    Public Sub Pgrid_CustomDrawCell(sender As Object, e As PivotCustomDrawCellEventArgs)
        Try
            If e.DataField.ToString = "Dif. Cuotas" Then
                Dim valor As Double = CDbl(e.DisplayText.Replace(" p", ""))
                If valor > 0 Then
                    e.Appearance.ForeColor = Color.FromArgb(0, 170, 0)
                ElseIf valor < 0 Then
                    e.Appearance.ForeColor = Color.FromArgb(187, 0, 0)
                Else
                    e.Appearance.ForeColor = Color.FromArgb(0, 0, 128)
                End If
            End If
            If e.DataField.ToString = "GOP" Then
                Dim valor As Double = CDbl(e.DisplayText)
                If valor > 0 Then
                    e.Appearance.ForeColor = Color.FromArgb(0, 170, 0)
                ElseIf valor < 0 Then
                    e.Appearance.ForeColor = Color.FromArgb(187, 0, 0)
                Else
                    e.Appearance.ForeColor = Color.FromArgb(0, 0, 128)
                End If
            End If
            If e.DataField.ToString = "Gr" Then
                e.Appearance.Font = New Font("Wingdings", 14, FontStyle.Bold)
                e.Appearance.TextOptions.HAlignment = HorzAlignment.Center
                Select Case e.DisplayText
                    Case Chr(241)
                        e.Appearance.ForeColor = Color.FromArgb(0, 170, 0)
                    Case Chr(242)
                        e.Appearance.ForeColor = Color.FromArgb(187, 0, 0)
                    Case Chr(243)
                        e.Appearance.ForeColor = Color.FromArgb(0, 0, 128)
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies the custom "#,0.00%" format to every data-area field whose caption contains "%",
    ''' except captions containing "% ^ aa." (this also covers "% ^ aa. VO"). The % specifier
    ''' multiplies by 100, so a stored 0.1234 shows as 12.34%, with separators taken from the
    ''' culture. BeginUpdate and EndUpdate batch the changes into one refresh.
    ''' </summary>
    Private Sub FormatearPercentsInCube()
        DevTab = XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then Exit Sub
        Dim p As PivotGridControl = DevTab.Controls(0)
        p.BeginUpdate()
        Dim ColumnFields As List(Of PivotGridField) = p.GetFieldsByArea(PivotArea.DataArea)
        For Each campo As PivotGridField In ColumnFields
            If campo.Caption.Contains("%") And Not campo.Caption.Contains("% ^ aa.") And Not campo.Caption.Contains("% ^ aa. VO") Then
                campo.CellFormat.FormatString = "#,0.00%"
                campo.CellFormat.FormatType = FormatType.Custom
            End If
        Next
        p.EndUpdate()
    End Sub

    ''' <summary>
    ''' Builds a two-column table from the cube information string and shows it in frmFiltros by
    ''' passing a new grid through its GridInfo property. For example, "Zona" &amp; Chr(170) &amp;
    ''' "Norte" &amp; Chr(169) gives one row (Zona, Norte), and the empty record after the final
    ''' separator is skipped. Every non-empty record must contain Chr(170), because its value is
    ''' read by index. If no rows result, a message box is shown instead of the dialog.
    ''' </summary>
    Private Sub MostrarInformacionCubo(ByRef cubeInfo As String)
        Dim GridInfo As New DevExpress.XtraGrid.GridControl
        Dim DtInfo As New DataTable("INFO")
        DtInfo.Columns.Add("Dato", GetType(String))
        DtInfo.Columns.Add("Valor", GetType(String))
        Dim arrInfo() As String = cubeInfo.Split(Chr(169))
        For index As Integer = 0 To arrInfo.Length - 1
            Dim arrRegInfo() As String = arrInfo(index).ToString.Split(Chr(170))
            If arrRegInfo(0) <> "" Then
                DtInfo.Rows.Add(arrRegInfo(0), arrRegInfo(1))
            End If
        Next
        If DtInfo.Rows.Count > 0 Then
            GridInfo.DataSource = DtInfo
            GridInfo.RefreshDataSource()
            frmFiltros.GridInfo = GridInfo
            frmFiltros.ShowDialog()
        Else
            MsgBox("No hay más información disponible para este informe.", MsgBoxStyle.Information, "Simmix")
        End If
    End Sub

    ''' <summary>
    ''' Builds the footer text from the Tag of the "INFORMATION_CUBE" field. It starts with
    ''' "FILTROS" and a line break, then adds "name: value" plus four spaces for each record that
    ''' splits into exactly two non-empty parts, skipping "Fecha Generación". For example, a Tag
    ''' holding Zona/Norte and Fecha Generación/x gives "FILTROS", a new line, then "Zona: Norte
    ''' ". Any exception, such as a missing field or an empty Tag, makes the result "".
    ''' </summary>
    Private Function GetFooterCube(grid As PivotGridControl) As String
        Try
            GetFooterCube = "FILTROS" & vbNewLine
            Dim arrInfo() As String = grid.Fields("INFORMATION_CUBE").Tag.ToString.Split(Chr(169))
            For index As Integer = 0 To arrInfo.Length - 1
                Dim arrRegInfo() As String = arrInfo(index).ToString.Split(Chr(170))
                If arrRegInfo.Length = 2 Then
                    If arrRegInfo(0) <> "" And arrRegInfo(1) <> "" AndAlso arrRegInfo(0) <> "Fecha Generación" Then
                        GetFooterCube &= String.Format("{0}: {1}    ", arrRegInfo(0), arrRegInfo(1))
                    End If
                End If
            Next
        Catch ex As Exception
            GetFooterCube = ""
        End Try
    End Function

    ''' <summary>
    ''' Undoes what Load did: clears the open-form flag and detaches both error handlers. They are
    ''' attached to process-wide events, so they would otherwise outlive the form.
    ''' </summary>
    Private Sub frmInformesDev_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        FormsOpen.InformesDev = False
        RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf GLOBALERRORHANDLER
        RemoveHandler Application.ThreadException, AddressOf THREADERRORHANDLER
    End Sub

    Private Sub GLOBALERRORHANDLER(ByVal sender As Object, ByVal args As UnhandledExceptionEventArgs)
    End Sub

    ''' <summary>
    ''' While the form is open, unhandled exceptions on the UI thread are reported in a critical
    ''' message box with the exception message only.
    ''' </summary>
    Private Sub THREADERRORHANDLER(ByVal sender As Object, ByVal args As Threading.ThreadExceptionEventArgs)
        MsgBox(args.Exception.Message, MsgBoxStyle.Critical, "Simmix")
    End Sub

    ''' <summary>
    ''' Attaches the error handlers, then sets up the chart so hit testing is available and clicks
    ''' select a whole series.
    ''' </summary>
    Private Sub frmInformesDev_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf GLOBALERRORHANDLER
        AddHandler Application.ThreadException, AddressOf THREADERRORHANDLER
        ChartDev.RuntimeHitTesting = True
        ChartDev.SeriesSelectionMode = SeriesSelectionMode.Series
        Try
            FormsOpen.InformesDev = True
            ' Doubled braces produce literal braces, so the title becomes the original caption,
            ' three spaces, and "{Ver. " followed by the product version and "}".
            Me.Text = String.Format("{0}   {{Ver. {1}}}", Me.Text, Application.ProductVersion)
            GrpChart.Visible = False
            ' Stores the splitter position as a fraction of the form height. For example, a
            ' splitter at 300 in a 750-pixel form gives 0.4.
            porcSplit = SplitContainerControl1.SplitterPosition / Me.Height
            ' The form opens with its commands disabled and the tab and split panels hidden until
            ' HabilitarBotones(True) is called.
            HabilitarBotones(False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the toolbar commands together, and shows or hides the tab control and
    ''' split container with them. The settings below do not depend on Hab, so every call reapplies
    ''' them from UserInfo.
    ''' </summary>
    Public Sub HabilitarBotones(ByVal Hab As Boolean)
        BtnExcel.Enabled = Hab
        BtnSave.Enabled = Hab
        BtnPrint.Enabled = Hab
        BtnRotate.Enabled = Hab
        BtnCollapse.Enabled = Hab
        BtnExpand.Enabled = Hab
        BtnOrdenarAbajo.Enabled = Hab
        BtnOrdenDer.Enabled = Hab
        BtnQuitarOrden.Enabled = Hab
        btnMostrarPercentBar.Enabled = Hab
        btnTotals.Enabled = Hab
        btnPiePagina.Enabled = Hab
        BtnGraphics.Enabled = Hab
        BarBtnTopNvalues.Enabled = Hab
        btnOtherFormats.Enabled = Hab
        BtnEmail.Enabled = Hab
        btnCorreo.Enabled = Hab
        BtnFilters.Enabled = Hab
        BarBtnListaCampos.Enabled = Hab
        XtraTab.Visible = Hab
        SplitContainerControl1.Visible = Hab
        ' Any value other than "NO", including an empty one, shows the multi-sheet Excel export
        ' button.
        If UserInfo.exportPestañasXLS <> "NO" Then
            BtnExportXlsMultiple.Visibility = BarItemVisibility.Always
        Else
            BtnExportXlsMultiple.Visibility = BarItemVisibility.Never
        End If
        chkNombreColumnas.Checked = UserInfo.ExportNombreColumnas
        chkExportInformacionCubo.Checked = UserInfo.ExportInformacionCubo
    End Sub

    ''' <summary>
    ''' Saves the active grid to a .pelravelCube file chosen by the user, then passes that path to
    ''' ComposeMail. The Help check runs again after the dialog because DevTab is re-read there. On
    ''' an error, the message is shown and the cursor is restored.
    ''' </summary>
    Private Sub BtnEmailCube_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnEmailCube.ItemClick
        DevTab = XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then Exit Sub
        ' Saves the current grid to a .pelravelCube file and opens a mail draft with that file
        ' attached. The chosen folder is stored as the default for the next dialog.
        Dim sfd As SaveFileDialog = New SaveFileDialog With {
            .DefaultExt = "pelravelCube",
            .Filter = "Cube files (*.pelravelCube)|*.pelravelCube",
            .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        }
        If sfd.ShowDialog() = DialogResult.OK Then
            Dim rutaFichero As String = sfd.FileName
            SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
            Cursor.Current = Cursors.WaitCursor
            Try
                DevTab = XtraTab.SelectedTabPage
                If DevTab.Text = "Help" Then Exit Sub
                Dim p As PivotGridControl = DevTab.Controls(0)
                If p IsNot Nothing Then
                    ' The file is written before ComposeMail is called, because ComposeMail reads
                    ' the attachment path.
                    p.SavePivotGridToFile(rutaFichero, True)
                    ComposeMail("Simmix", "", "", "", "Informe PELRAVEL visualizer", rutaFichero)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
                Cursor.Current = Cursors.Default
            End Try
            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub BtnEmailExcel_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnEmailExcel.ItemClick
        DevTab = XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then Exit Sub
        ' Saves the current grid to an .xlsx file and opens a mail draft with that file attached.
        Dim sfd As SaveFileDialog = New SaveFileDialog With {
            .DefaultExt = "xlsx",
            .Filter = "XLSX files (*.xlsx)|*.xlsx",
            .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        }
        If sfd.ShowDialog() = DialogResult.OK Then
            Dim rutaFichero As String = sfd.FileName
            SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
            Cursor.Current = Cursors.WaitCursor
            Try
                ' The grid comes from the tab captured before the dialog opened, not from a second
                ' read of the selected tab.
                Dim p As PivotGridControl = DevTab.Controls(0)
                If p IsNot Nothing Then
                    p.ExportToXlsx(rutaFichero)
                    ComposeMail("Simmix", "", "", "", "Informe PELRAVEL visualizer", rutaFichero)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
            End Try
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Builds a mailto URI and hands it to the shell's default mail handler. Each non-empty field
    ''' ends with "&amp;" so that "attach" can follow directly. Values are appended without URL
    ''' encoding. For example, ("Simmix","","","","Informe PELRAVEL visualizer","C:\r\a.pelravelCube") gives
    ''' "mailto:?subject=Simmix&amp;body=Informe PELRAVEL visualizer&amp;attach=C:/r/a.pelravelCube".
    ''' </summary>
    Public Sub ComposeMail(ByVal Subject As String, ByVal Recipient As String, ByVal CC As String, ByVal BCC As String, ByVal Body As String, ByVal Attachment As String)
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append("mailto:")
        sb.Append(Recipient)
        sb.Append("?")
        If Subject <> "" Then sb.AppendFormat("subject={0}&", Subject)
        If CC <> "" Then sb.AppendFormat("cc={0}&", CC)
        If BCC <> "" Then sb.AppendFormat("bcc={0}&", BCC)
        If Body <> "" Then sb.AppendFormat("body={0}&", Body)
        ' Building an Attachment from a path opens the file. A missing or locked file therefore
        ' throws here, before the mail client is launched, and the object is disposed at once so
        ' the file is released.
        Dim attach As New Net.Mail.Attachment(Attachment)
        attach.Dispose()
        sb.Append("attach=" + Attachment.Replace("\", "/"))
        ' Passing the mailto string to Process.Start lets the shell open the user's default mail
        ' handler.
        Process.Start(sb.ToString())
    End Sub

    ''' <summary>
    ''' Applies the skin through the DefaultLookAndFeel component on frmPassCoberturas, records it
    ''' in Tema, and persists it under Inicio/Tema.
    ''' </summary>
    Private Sub CambiarTema(ByVal MyTema As String)
        frmPassCoberturas.DefaultLookAndFeel1.LookAndFeel.SetSkinStyle(MyTema)
        Tema = MyTema
        SaveSetting("Simmix", "Inicio", "Tema", MyTema)
    End Sub

    ''' <summary>
    ''' The clicked item's caption is used as the skin name, so each theme item's Caption must match
    ''' a registered skin name.
    ''' </summary>
    Private Sub Themes_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ThDevStyle.ItemClick, ThCaramel.ItemClick, ThOffice2013.ItemClick, Lilian.ItemClick, ThDevStyleDark.ItemClick, ThiMaginary.ItemClick, ThBlack.ItemClick, ThBlue.ItemClick
        CambiarTema(e.Item.Caption)
    End Sub

    ''' <summary>
    ''' Exports the active grid to HTML and opens it through the shell. Any exception, including a
    ''' failed export, is swallowed without a message.
    ''' </summary>
    Private Sub BtnExportNormalHtml_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnExportHtml.ItemClick
        Try
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Exit Sub
            Dim p As PivotGridControl = DevTab.Controls(0)
            If p IsNot Nothing Then
                Dim sfd As SaveFileDialog = New SaveFileDialog With {
                    .DefaultExt = "html",
                    .Filter = "HTML files (*.html)|*.html",
                    .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                }
                If sfd.ShowDialog() = DialogResult.OK Then
                    Dim rutaFichero As String = sfd.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
                    p.ExportToHtml(rutaFichero)
                    If File.Exists(rutaFichero) Then Process.Start(rutaFichero)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the filter values of every field, which removes all active filters. BeginUpdate
    ''' prevents a recalculation for each field.
    ''' </summary>
    Private Sub BtnFilters_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnFilters.ItemClick
        DevTab = XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then Exit Sub
        Dim p As PivotGridControl = DevTab.Controls(0)
        If p IsNot Nothing Then
            p.BeginUpdate()
            For i As Integer = 0 To p.Fields.Count - 1
                p.Fields(i).FilterValues.Clear()
            Next
            p.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' When the context menu gains focus, the cube file stored under Entorno/FicheroCubo is
    ''' reopened through AbrirCuboDev. An empty setting does nothing, and errors are swallowed.
    ''' </summary>
    Private Sub ContextMenu1_GotFocus(sender As Object, e As EventArgs) Handles ContextMenu1.GotFocus
        Try
            Dim rutaInforme As String = ""
            rutaInforme = GetSetting("Simmix", "Entorno", "FicheroCubo", "")
            If rutaInforme <> "" Then AbrirCuboDev(rutaInforme, "", True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exports the active grid to .xlsx through a printing link, so that a report footer can be
    ''' added. The file is opened through the shell afterwards, and errors appear in a message box.
    ''' </summary>
    Private Sub BtnExportXlsx_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnExportXlsx.ItemClick
        Try
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Exit Sub
            Dim p As PivotGridControl = DevTab.Controls(0)
            If p IsNot Nothing Then
                Dim sfd As SaveFileDialog = New SaveFileDialog With {
                  .DefaultExt = "xlsx",
                  .Filter = "XLSX files (*.xlsx)|*.xlsx",
                  .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                }
                If sfd.ShowDialog() = DialogResult.OK Then
                    Dim rutaFichero As String = sfd.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
                    Dim options As New XlsxExportOptions()
                    ' In native mode, raw data with grid lines is written. In every case, cell
                    ' values are exported rather than their display text.
                    If chkNativeMode.Checked Then
                        options.RawDataMode = True
                        options.ShowGridLines = True
                    End If
                    options.TextExportMode = TextExportMode.Value
                    ' The sheet is named after the file without its folder and ".xlsx". For
                    ' example, C:\Informes\Ventas.xlsx gives "Ventas".
                    options.SheetName = sfd.FileName.Substring(sfd.FileName.LastIndexOf("\") + 1).Replace(".xlsx", "")
                    ' These print options are set on the grid itself, so they stay in effect after
                    ' the export. Column headers follow chkNombreColumnas.
                    p.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
                    p.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
                    If chkNombreColumnas.Checked Then
                        p.OptionsPrint.PrintColumnHeaders = DefaultBoolean.True
                    Else
                        p.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
                    End If
                    ' The link binds the grid to its own PrintingSystem. Both objects are disposed
                    ' once the file is written.
                    Dim ps As PrintingSystem = New PrintingSystem
                    Dim printaleComponentLink As PrintableComponentLink = New PrintableComponentLink
                    ps.Links.AddRange(New Object() {printaleComponentLink})
                    printaleComponentLink.PrintingSystem = ps
                    printaleComponentLink.PrintingSystemBase = ps
                    printaleComponentLink.Component = p
                    ' The footer is added only when UserInfo.ExportInformacionCubo is set when the
                    ' click happens.
                    If UserInfo.ExportInformacionCubo Then AddHandler printaleComponentLink.CreateReportFooterArea, AddressOf printaleComponentLink_CreateReportFooterArea
                    ' CreateDocument must run before ExportToXlsx, because the export writes the
                    ' generated document. Both steps run inside the action passed to
                    ' ExportarConPercentBarOculta.
                    ExportarConPercentBarOculta(Sub()
                                                    printaleComponentLink.CreateDocument()
                                                    printaleComponentLink.ExportToXlsx(rutaFichero, options)
                                                End Sub)
                    printaleComponentLink.Dispose()
                    ps.Dispose()
                    If File.Exists(rutaFichero) Then Process.Start(rutaFichero)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the GetFooterCube text in a 500 by 40 area at the top left of the report footer, in
    ''' Arial 8, left-aligned. The grid is reached through a late-bound call on the link passed as
    ''' sender. If GetFooterCube fails, it returns "", so the area is blank.
    ''' </summary>
    Public Sub printaleComponentLink_CreateReportFooterArea(sender As Object, e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        Dim t As TextBrick = e.Graph.DrawString(GetFooterCube(sender.component), Color.Navy, New RectangleF(0, 0, 500, 40), BorderSide.None)
        t.Font = New Font("Arial", 8)
        t.StringFormat = New BrickStringFormat(StringAlignment.Near)
    End Sub

    ''' <summary>
    ''' Exports the active grid to CSV with the grid's default options, then opens the file if it
    ''' was written.
    ''' </summary>
    Private Sub BtnExportCsv_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnExportCsv.ItemClick
        Try
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Exit Sub
            Dim p As PivotGridControl = DevTab.Controls(0)
            If p IsNot Nothing Then
                Dim sfd As SaveFileDialog = New SaveFileDialog With {
                    .DefaultExt = "csv",
                    .Filter = "CSV files (*.csv)|*.csv",
                    .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                }
                If sfd.ShowDialog() = DialogResult.OK Then
                    Dim rutaFichero As String = sfd.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
                    p.ExportToCsv(rutaFichero)
                    If File.Exists(rutaFichero) Then Process.Start(rutaFichero)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Exports the active grid to PDF, then opens the file through the shell if it exists. Failures
    ''' are reported with the exception message.
    ''' </summary>
    Private Sub BtnExportPdf_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnExportPdf.ItemClick
        Try
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Exit Sub
            Dim p As PivotGridControl = DevTab.Controls(0)
            If p IsNot Nothing Then
                Dim sfd As SaveFileDialog = New SaveFileDialog With {
                  .DefaultExt = "pdf",
                  .Filter = "PDF files (*.pdf)|*.pdf",
                  .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                }
                If sfd.ShowDialog() = DialogResult.OK Then
                    Dim rutaFichero As String = sfd.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
                    p.ExportToPdf(rutaFichero)
                    If File.Exists(rutaFichero) Then Process.Start(rutaFichero)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Exports the active grid as plain text, then opens the file if it was written. Errors are
    ''' shown in a message box.
    ''' </summary>
    Private Sub BtnExportTxt_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BtnExportTxt.ItemClick
        Try
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then Exit Sub
            Dim p As PivotGridControl = DevTab.Controls(0)
            If p IsNot Nothing Then
                Dim sfd As SaveFileDialog = New SaveFileDialog With {
                    .DefaultExt = "txt",
                    .Filter = "TXT files (*.txt)|*.txt",
                    .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                }
                If sfd.ShowDialog() = DialogResult.OK Then
                    Dim rutaFichero As String = sfd.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(sfd.FileName))
                    p.ExportToText(rutaFichero)
                    If File.Exists(rutaFichero) Then Process.Start(rutaFichero)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
