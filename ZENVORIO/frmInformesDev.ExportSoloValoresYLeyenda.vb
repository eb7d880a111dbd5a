' Exports the pivot grid on the selected tab page to an XLSX or XLS workbook that holds only the
' cell values, then opens the file. It also inverts the chart legend checkbox and replays the
' chart animation when the chart's bound data changes. Both export handlers store the selected
' page in the shared field DevTab. They read chkNativeMode and UserInfo.ExportInformacionCubo to
' build the export. They change the pivot's print and view options before building the document.
' Totals are restored in a Finally block. The other print option changes stay on the pivot
' afterwards.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO

Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.native
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.Data.Mask
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Commands

Imports NorraNix
Imports _WM
Imports PELRAVEL_Base.DevEx
Imports PELRAVEL_Base
Imports DevExpress.XtraLayout
Imports DevExpress.XtraBars.Localization
Imports System.Windows.Forms


Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    Public Class InfoGrid
        Public lstInfo As String
    End Class


#Region " Buttons "

    Private Sub BtnExportXlsxSoloValoresConFormato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXlsxSoloValoresConFormato.ItemClick
        Try
            ' DevTab is a form-level field, so the page chosen here is also visible to other
            ' members of the form.
            DevTab = XtraTab.SelectedTabPage

            ' The Help page is skipped before the cast, because its first control is not treated
            ' as a pivot grid.
            If DevTab.Text = "Help" Then
                Return
            End If

            ' If the first control is not a PivotGridControl, CType throws, and the outer Catch
            ' shows the message instead.
            Dim pivot As PivotGridControl = CType(DevTab.Controls(0), PivotGridControl)


            If (pivot IsNot Nothing) Then
                ' The dialog opens in the folder stored under the DirInformes setting, or in My
                ' Documents when no folder has been saved yet.
                Dim dlgGuardar As New SaveFileDialog With {.DefaultExt = "xlsx", .Filter = "XLSX files (*.xlsx)|*.xlsx", .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)}
                If (dlgGuardar.ShowDialog() = DialogResult.OK) Then

                    Dim ruta As String
                    ruta = dlgGuardar.FileName
                    ' Saves the chosen file's folder, so the next export dialog of either kind
                    ' opens there.
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(dlgGuardar.FileName))


                    'Determinamos las pozopciones para la exportacion a XLS
                    Dim opcionesXlsx As New XlsxExportOptions
                    ' Raw data mode with grid lines is used only when the native mode checkbox is
                    ' ticked. Otherwise the exporter's default formatted mode applies.
                    If chkNativeMode.Checked = True Then
                        opcionesXlsx.RawDataMode = True 'Expor in Raw Data Mode
                        opcionesXlsx.ShowGridLines = True
                    End If
                    ' Value mode writes the cells' underlying values, so numbers stay numeric in
                    ' the sheet instead of becoming display text.
                    opcionesXlsx.TextExportMode = TextExportMode.Value
                    ' The sheet is named after the file. For example, C:\Informes\Ventas.xlsx
                    ' gives Ventas.xlsx after the last backslash, and the Replace turns that into
                    ' Ventas. The Replace is case-sensitive, so Ventas.XLSX keeps its extension.
                    opcionesXlsx.SheetName = dlgGuardar.FileName.Substring((dlgGuardar.FileName.LastIndexOf("\") + 1)).Replace(".xlsx", "")

                    'Preparamos el componente a exportar

                    pivot.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
                    ' With the filter, data, column and row header areas turned off, the sheet
                    ' holds field values and cells only.
                    pivot.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
                    pivot.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
                    pivot.OptionsPrint.PrintRowHeaders = DefaultBoolean.False

                    pivot.OptionsPrint.PrintUnusedFilterFields = False
                    pivot.OptionsPrint.PrintHeadersOnEveryPage = False

                    ' Totals are hidden on the live grid for the export and are shown again when
                    ' the export ends.
                    pivot.OptionsView.HideAllTotals()

                    ' Unmerged field values repeat on every row and column, so each sheet row
                    ' carries its own labels.
                    pivot.OptionsPrint.MergeRowFieldValues = False
                    pivot.OptionsPrint.MergeColumnFieldValues = False

                    'Declaramos la impresora y el link que creara el documento
                    Dim printing_system As New DevExpress.XtraPrinting.PrintingSystem
                    Dim link As New DevExpress.XtraPrinting.PrintableComponentLink
                    ' The link is registered with the printing system and bound to it both ways
                    ' before the pivot is attached as the component to render.
                    printing_system.Links.AddRange(New Object() {link})

                    link.PrintingSystem = printing_system
                    link.PrintingSystemBase = printing_system
                    link.Component = pivot

                    If UserInfo.ExportInformacionCubo = True Then
                        ' The report footer is added only when the user's ExportInformacionCubo
                        ' flag is set.
                        AddHandler link.CreateReportFooterArea, AddressOf printaleComponentLink_CreateReportFooterArea
                    End If


                    'Creamos el documento y lo exportamos
                    Try
                        ' CreateDocument must run before ExportToXlsx, because the export writes
                        ' the document built from the pivot's current options.
                        ExportarConPercentBarOculta(Sub()
                                                        link.CreateDocument()
                                                        link.ExportToXlsx(ruta, opcionesXlsx)
                                                    End Sub)
                    Finally
                        ' Runs even when the export throws, so the live grid gets its totals back.
                        ' The link and the printing system are also disposed.
                        pivot.OptionsView.ShowAllTotals()
                        link.Dispose()
                        printing_system.Dispose()
                    End Try

                    ' The workbook is opened with its associated program only if the file was
                    ' actually written.
                    If File.Exists(ruta) Then
                        Process.Start(ruta)
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any failure, including a failed cast or file error, ends the export with a message
            ' box instead of an unhandled exception.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the XLSX handler, using XlsExportOptions and ExportToXls.
    ''' </summary>
    Private Sub BtnExportXlsSoloValoresConFormato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BtnExportXlsSoloValoresConFormato.ItemClick
        Try
            DevTab = XtraTab.SelectedTabPage
            If DevTab.Text = "Help" Then
                Return
            End If
            Dim pivot As PivotGridControl = CType(DevTab.Controls(0), PivotGridControl)

            If (pivot IsNot Nothing) Then


                Dim dlgGuardar As New SaveFileDialog With {.DefaultExt = "xls", .Filter = "XLS files (*.xls)|*.xls", .InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)}
                If (dlgGuardar.ShowDialog() = DialogResult.OK) Then


                    Dim ruta As String
                    ruta = dlgGuardar.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", IO.Path.GetDirectoryName(dlgGuardar.FileName))

                    'Determinamos las pozopciones para la exportacion a XLS
                    Dim opcionesXls As New XlsExportOptions
                    If chkNativeMode.Checked = True Then
                        opcionesXls.RawDataMode = True 'Expor in Raw Data Mode
                        opcionesXls.ShowGridLines = True
                    End If
                    opcionesXls.TextExportMode = TextExportMode.Value
                    ' For example, Informe.xls becomes the sheet name Informe.
                    opcionesXls.SheetName = dlgGuardar.FileName.Substring((dlgGuardar.FileName.LastIndexOf("\") + 1)).Replace(".xls", "")


                    'Preparamos el componente a exportar
                    pivot.OptionsPrint.PrintFilterHeaders = DefaultBoolean.False
                    pivot.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
                    pivot.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
                    pivot.OptionsPrint.PrintRowHeaders = DefaultBoolean.False

                    pivot.OptionsPrint.PrintUnusedFilterFields = False
                    pivot.OptionsPrint.PrintHeadersOnEveryPage = False

                    ' Totals are hidden only for the export. The Finally block shows them again.
                    pivot.OptionsView.HideAllTotals()

                    pivot.OptionsPrint.MergeRowFieldValues = False
                    pivot.OptionsPrint.MergeColumnFieldValues = False

                    'Declaramos la impresora y el link que creara el documento
                    Dim printing_system As New DevExpress.XtraPrinting.PrintingSystem
                    Dim link As New DevExpress.XtraPrinting.PrintableComponentLink


                    printing_system.Links.AddRange(New Object() {link})
                    link.PrintingSystem = printing_system
                    link.PrintingSystemBase = printing_system
                    link.Component = pivot


                    ' The footer handler is attached only for users whose ExportInformacionCubo
                    ' flag is set.
                    If UserInfo.ExportInformacionCubo = True Then

                        AddHandler link.CreateReportFooterArea, AddressOf printaleComponentLink_CreateReportFooterArea

                    End If

                    'Creamos el documento y lo exportamos
                    Try
                        ' The document is built and exported inside the same delegate, so both
                        ' steps run under ExportarConPercentBarOculta.
                        ExportarConPercentBarOculta(Sub()
                                                        link.CreateDocument()
                                                        link.ExportToXls(ruta, opcionesXls)
                                                    End Sub)
                    Finally
                        ' The totals are restored even when the export fails, and the export
                        ' objects are disposed.
                        pivot.OptionsView.ShowAllTotals()
                        link.Dispose()
                        printing_system.Dispose()
                    End Try

                    If File.Exists(ruta) Then
                        Process.Start(ruta)
                    End If
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region " Leyenda One Series Line "


    Private Sub chkLeyend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLeyend.CheckedChanged
        ' The logic is inverted: ticking chkLeyend hides the legend, and clearing it shows the
        ' legend.
        ChartDev.Legend.Visibility = If(chkLeyend.Checked, DefaultBoolean.False, DefaultBoolean.True)

    End Sub

    Private Sub ChartDev_BoundDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartDev.BoundDataChanged
        ' Replays the chart animation each time the chart is rebound to new data.
        ChartDev.Animate()
    End Sub

#End Region

End Class
