' Exports the pivot grid on the form's selected tab page to XLS, XLSX, MHT and RTF files, and
' switches its percentage progress bars on and off. Each export handler puts the selected page
' into the shared DevTab field, stops on the page titled "Help", takes the page's first control as
' the pivot grid, asks for a file name starting in the folder kept under the DirInformes setting,
' saves the chosen folder back, and usually opens the written file. MostrarOcultarPercentBar
' toggles progress-bar editors on percentage data fields and records those fields in FlPorcentaje.
' PGrid_CustomEditValue reads that list to scale their values by 100. Exports that must see plain
' numbers call tienePercentBar first and wrap the export in two MostrarOcultarPercentBar calls:
' the first turns the bars off and the second restores them.
Imports DevExpress.Office.History
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSpreadsheet.Model
Imports ZENVORIO.ClaseDatosMateClass
Imports System.Windows.Forms.VisualStyles

Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Export Informes"

    ''' <summary>
    ''' Formatted XLS export through a PrintingSystem link rather than straight from the grid. This
    ''' lets the export carry the report footer whose handler is attached below when
    ''' UserInfo.ExportInformacionCubo is set.
    ''' </summary>
    Private Sub BtnExportXls_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXls.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            ' With Option Strict off, the first control is cast implicitly. A page with no
            ' controls, or whose first control is not a pivot grid, throws here, and the Catch at
            ' the end shows the message instead of exporting.
            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                Dim SaveFileDialog1 As New SaveFileDialog
                SaveFileDialog1.DefaultExt = "xls"
                SaveFileDialog1.Filter = "XLS files (*.xls)|*.xls"
                ' GetSetting and SaveSetting keep the last export folder per user, so the dialog
                ' reopens where the previous report was saved. My Documents is used until a folder
                ' has been stored.
                SaveFileDialog1.InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Dim nombreABuscar As String = SaveFileDialog1.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName))
                    Dim options As New XlsExportOptions
                    If chkNativeMode.Checked Then
                        ' RawDataMode writes the data as a plain table of values instead of
                        ' reproducing the printed layout.
                        options.RawDataMode = True
                        options.ShowGridLines = True
                    End If

                    ' Value mode writes the underlying cell values rather than their display text,
                    ' so numbers stay numeric in the sheet.
                    options.TextExportMode = DevExpress.XtraPrinting.TextExportMode.Value
                    ' The sheet is named after the file. For C:\Informes\Ventas.xls the text after
                    ' the last backslash is Ventas.xls, and removing .xls leaves Ventas.
                    options.SheetName = SaveFileDialog1.FileName.Substring(SaveFileDialog1.FileName.LastIndexOf("\") + 1).Replace(".xls", "")

                    ' These print options are set on the grid itself, so they stay in force for
                    ' later printing or exporting from this grid.
                    pivot.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.False
                    pivot.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.False

                    If chkNombreColumnas.Checked Then
                        pivot.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.True
                    Else
                        pivot.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.False
                    End If

                    Dim printapbilesys As New PrintingSystem
                    Dim printableComponentLink1 As New DevExpress.XtraPrinting.PrintableComponentLink

                    printapbilesys.Links.AddRange(New Object() {printableComponentLink1})
                    printableComponentLink1.PrintingSystem = printapbilesys
                    printableComponentLink1.PrintingSystemBase = printapbilesys
                    printableComponentLink1.Component = pivot
                    If UserInfo.ExportInformacionCubo Then
                        AddHandler printableComponentLink1.CreateReportFooterArea, AddressOf printaleComponentLink_CreateReportFooterArea
                    End If

                    ' CreateDocument must run before ExportToXls. Both run with the percent bars
                    ' off, so those cells reach the file as numbers. The Finally releases the link
                    ' and the printing system even when the export throws.
                    Try
                        ExportarConPercentBarOculta(Sub()
                                                        printableComponentLink1.CreateDocument()
                                                        printableComponentLink1.ExportToXls(nombreABuscar, options)
                                                    End Sub)
                    Finally
                        printableComponentLink1.Dispose()
                        printapbilesys.Dispose()
                    End Try

                    ' Process.Start opens the file with the application registered for its
                    ' extension. The existence check skips this when no file was written.
                    If System.IO.File.Exists(nombreABuscar) Then
                        System.Diagnostics.Process.Start(nombreABuscar)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' MHT and RTF exports go straight from the grid, with no percent-bar toggling and no change to
    ''' the print options.
    ''' </summary>
    Private Sub BtnExportMht_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportMht.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                Dim SaveFileDialog1 As New SaveFileDialog
                SaveFileDialog1.DefaultExt = "mht"
                SaveFileDialog1.Filter = "MHT files (*.mht)|*.mht"
                SaveFileDialog1.InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Dim nombreABuscar As String = SaveFileDialog1.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName))
                    pivot.ExportToMht(nombreABuscar)

                    If System.IO.File.Exists(nombreABuscar) Then
                        System.Diagnostics.Process.Start(nombreABuscar)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnExportRtf_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportRtf.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                Dim SaveFileDialog1 As New SaveFileDialog
                SaveFileDialog1.DefaultExt = "rtf"
                SaveFileDialog1.Filter = "RTF files (*.rtf)|*.rtf"
                SaveFileDialog1.InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Dim nombreABuscar As String = SaveFileDialog1.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName))
                    pivot.ExportToRtf(nombreABuscar)

                    If System.IO.File.Exists(nombreABuscar) Then
                        System.Diagnostics.Process.Start(nombreABuscar)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' No save dialog is opened here; the grid and the format name XLS go to ExportSinFormato4.
    ''' When bars are shown, they are toggled off before the call and back on after it.
    ''' </summary>
    Private Sub BtnExportXlsSinFormato_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXlsSinFormato.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                If tienePercentBar() Then
                    MostrarOcultarPercentBar()
                    ExportSinFormato4(pivot, "XLS")
                    MostrarOcultarPercentBar()
                Else
                    ExportSinFormato4(pivot, "XLS")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' XLSX counterpart of the handler above, with the same bar toggling around ExportSinFormato4.
    ''' </summary>
    Private Sub BtnExportXlsxSinFormato_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXlsxSinFormato.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                If tienePercentBar() Then
                    MostrarOcultarPercentBar()
                    ExportSinFormato4(pivot, "XLSX")
                    MostrarOcultarPercentBar()
                Else
                    ExportSinFormato4(pivot, "XLSX")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the XLSX variant, this handler does not check the filter area before asking for a
    ''' file.
    ''' </summary>
    Private Sub BtnExportXlsMultiple_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXlsMultiple.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                Dim SaveFileDialog1 As New SaveFileDialog
                SaveFileDialog1.DefaultExt = "xls"
                SaveFileDialog1.Filter = "XLS files (*.xls)|*.xls"
                SaveFileDialog1.InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Dim nombreABuscar As String = SaveFileDialog1.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName))

                    ExportMultiplePestañas(pivot, nombreABuscar, "XLS")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnExportXlsxMultiple_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXlsxMultiple.ItemClick
        Try
            DevTab = Me.XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Exit Sub
            End If

            Dim pivot As PivotGridControl = DevTab.Controls.Item(0)

            If Not pivot Is Nothing Then
                ' Counts filter-area fields other than the one captioned INFORMATION_CUBE. Exactly
                ' one must remain: zero fields, or two dimensions placed in filters (cont = 2),
                ' end the export with a message before any dialog opens.
                Dim cont As Integer = 0
                For Each campo As PivotGridField In pivot.Fields
                    If campo.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea And campo.Caption <> "INFORMATION_CUBE" Then
                        cont += 1
                    End If
                Next

                If cont = 0 Then
                    MsgBox("Tiene que haber una dimensión en filtros.", MsgBoxStyle.Information, "Simmix")
                    Exit Sub
                Else
                    If cont > 1 Then
                        MsgBox("Tiene que haber una sóla dimensión en filtros.", MsgBoxStyle.Information, "Simmix")
                        Exit Sub
                    End If
                End If

                Dim SaveFileDialog1 As New SaveFileDialog
                SaveFileDialog1.DefaultExt = "xlsx"
                SaveFileDialog1.Filter = "XLSX files (*.xlsx)|*.xlsx"
                SaveFileDialog1.InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Dim nombreABuscar As String = SaveFileDialog1.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName))

                    ExportMultiplePestañas(pivot, nombreABuscar, "XLSX")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BarBtnTopNvalues_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnTopNvalues.ItemClick
        ' Uses the form's default instance. tipoForm is set before Show, and TopMost after it
        ' keeps the non-modal window above others.
        frmTopN_Totals.tipoForm = "TOP_N"
        frmTopN_Totals.Show()
        frmTopN_Totals.TopMost = True
    End Sub

    Private Sub btnPiePagina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPiePagina.ItemClick
        Dim fOK As Boolean = False

        DevTab = Me.XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then
            Exit Sub
        End If

        ' Unlike the export handlers, a page without controls or with another kind of control
        ' yields Nothing here rather than an exception. This handler has no Try.
        Dim pv As PivotGridControl = If(DevTab.Controls.Count > 0, TryCast(DevTab.Controls.Item(0), PivotGridControl), Nothing)
        If Not pv Is Nothing Then
            ' Scans by FieldName for INFORMATION_CUBE. fOK stays False when the grid is missing or
            ' lacks the field, which leads to the message below.
            For i As Integer = 0 To pv.Fields.Count - 1
                If pv.Fields.Item(i).FieldName = "INFORMATION_CUBE" Then fOK = True
            Next
        End If

        If fOK = True Then
            With pv.Fields.Item("INFORMATION_CUBE")
                ' The cube text is kept in the Tag of the INFORMATION_CUBE field. It is read as a
                ' string, handed to MostrarInformacionCubo, and st is stored back into the Tag
                ' after the call.
                Dim st As String = CStr(.Tag)

                MostrarInformacionCubo(st)

                .Tag = st
            End With
        Else
            MsgBox("No hay información de este tipo grabada en el cubo.", MsgBoxStyle.Information, "Simmix")
        End If
    End Sub

    ''' <summary>
    ''' Attached by MostrarOcultarPercentBar. A bar field's format shows the value followed by a %
    ''' sign, while the other percentage format treats values as fractions. Fields in FlPorcentaje
    ''' are therefore scaled: 0.25 reaches the editor as 25 and shows 25%.
    ''' </summary>
    Private Sub PGrid_CustomEditValue(sender As Object, e As DevExpress.XtraPivotGrid.CustomEditValueEventArgs)
        If Not e Is Nothing Then
            If FlPorcentaje.Contains(e.DataField) Then
                e.Value = Convert.ToDouble(e.Value) * 100
            End If
        End If
    End Sub

    Private Sub btnMostrarPercentBar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMostrarPercentBar.ItemClick
        MostrarOcultarPercentBar()
    End Sub

    ''' <summary>
    ''' Reports whether any data field with % in its caption has an editor, which is how a shown bar
    ''' is recognised. EndUpdate runs only when no bar is found. On True, the method returns from
    ''' inside the loop with BeginUpdate still open, and the caller's next MostrarOcultarPercentBar
    ''' closes it. A Help page returns False before any update starts.
    ''' </summary>
    Public Function tienePercentBar() As Boolean
        tienePercentBar = False

        DevTab = Me.XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then
            Exit Function
        End If

        Dim pivotGrid As PivotGridControl = DevTab.Controls.Item(0)
        pivotGrid.BeginUpdate()

        Dim flL As List(Of PivotGridField) = pivotGrid.GetFieldsByArea(PivotArea.DataArea)
        With flL

            For Each Fl In flL
                If Fl.Caption.Contains("%") Then
                    If Not Fl.FieldEdit Is Nothing Then
                        Return True
                    End If
                End If
            Next
        End With
        pivotGrid.EndUpdate()

        Return tienePercentBar
    End Function

    ''' <summary>
    ''' Runs an export with the percent bars switched off, so that their cells export as numbers, and switches
    ''' them back on afterwards, also when the export fails. Without bars the export just runs. The update that
    ''' tienePercentBar leaves open when it returns True is ended by the first MostrarOcultarPercentBar.
    ''' </summary>
    Private Sub ExportarConPercentBarOculta(ByVal exportar As Action)
        If tienePercentBar() Then
            MostrarOcultarPercentBar()
            Try
                exportar()
            Finally
                MostrarOcultarPercentBar()
            End Try
        Else
            exportar()
        End If
    End Sub

    ''' <summary>
    ''' Flips each data field whose caption contains % but not "% ^ aa." between a progress bar and
    ''' a plain percentage format. Calling it twice restores the previous look.
    ''' </summary>
    Public Sub MostrarOcultarPercentBar()
        DevTab = Me.XtraTab.SelectedTabPage
        If DevTab.Text = "Help" Then
            Exit Sub
        End If

        Dim pivotGrid As PivotGridControl = DevTab.Controls.Item(0)

        Dim flL As List(Of PivotGridField) = pivotGrid.GetFieldsByArea(PivotArea.DataArea)
        With flL

            For Each Fl In flL
                If Fl.Caption.Contains("%") And Not Fl.Caption.Contains("% ^ aa.") And Not Fl.Caption.Contains("% ^ aa. VO") Then
                    ' The field has no editor yet, so a bar is shown. The {0}% format appends a
                    ' sign to the value as it is, which is why the field joins FlPorcentaje for
                    ' scaling by 100.
                    If Fl.FieldEdit Is Nothing Then
                        With Fl.CellFormat
                            .FormatString = "{0}%"
                            .FormatType = DevExpress.Utils.FormatType.Custom
                        End With

                        Dim RiPb1 As New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
                        Fl.FieldEdit = RiPb1
                        ' Nothing here removes a field from FlPorcentaje when its bar is switched
                        ' off. A field can appear in it more than once, and PGrid_CustomEditValue
                        ' only tests membership.
                        FlPorcentaje.Add(Fl)
                        With RiPb1
                            .DisplayFormat.FormatString = "{0}%"
                            .DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                            .Name = "RiPb1"
                            .ShowTitle = True
                        End With

                        pivotGrid.RepositoryItems.AddRange(New RepositoryItem() {RiPb1})

                        ' Removing before adding keeps a single subscription however many fields
                        ' or toggles pass through here. This way a value is not multiplied by 100
                        ' more than once.
                        RemoveHandler pivotGrid.CustomEditValue, AddressOf PGrid_CustomEditValue
                        AddHandler pivotGrid.CustomEditValue, AddressOf PGrid_CustomEditValue
                    Else
                        ' The field shows a bar, so it is dropped. The % specifier in #,0.00%
                        ' multiplies by 100 itself, so 0.1234 displays as 12.34% with no scaling.
                        Fl.FieldEdit = Nothing

                        With Fl.CellFormat
                            .FormatString = "#,0.00%"
                            .FormatType = DevExpress.Utils.FormatType.Custom
                        End With

                        RemoveHandler pivotGrid.CustomEditValue, AddressOf PGrid_CustomEditValue
                        AddHandler pivotGrid.CustomEditValue, AddressOf PGrid_CustomEditValue
                    End If
                End If
            Next

        End With
        ' Ends the update that tienePercentBar left open when it found a bar. When no update is
        ' open, such as from the toolbar button or on the second call of a pair, any exception
        ' from EndUpdate is ignored.
        Try
            pivotGrid.EndUpdate()
        Catch ex As Exception
        End Try

        ' Column and row widths are refitted because switching between bars and text changes how
        ' much space the cells need.
        pivotGrid.BestFitColumnArea()
        pivotGrid.BestFitRowArea()
    End Sub

#End Region

End Class
