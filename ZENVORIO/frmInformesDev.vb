Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInformesDev
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Private WithEvents BtnFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GrpChart As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ChartDev As DevExpress.XtraCharts.ChartControl
    Private WithEvents lblChartPreview As DevExpress.XtraEditors.LabelControl
    Private WithEvents chkMedMovil As DevExpress.XtraEditors.CheckEdit
    Private WithEvents spinMedMov As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents BtnExportXlsxSoloValoresConFormato As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents chkLeyend As DevExpress.XtraEditors.CheckEdit

    ''' <summary>
    ''' TRUE si se lifo por el check 
    ''' </summary>
    Private SwapChk As Boolean
    ''' <summary>
    ''' True si el check se hizo porque estaba activo el tab 
    ''' </summary>
    Private JustChk As Boolean
    Private ArchivoTab() As String
    ''' <summary>
    ''' Format of the registrations measures (with or without decimals), as SIMMIX's Top N / totals screen sets it.
    ''' </summary>
    Public formatMedidaMat As String
    ''' <summary>
    ''' Campos de porcentaje existentes en el pivot
    ''' </summary>
    Private FlPorcentaje As New List(Of PivotGridField)
    ''' <summary>
    ''' This is the Win32 nShowCmd value that activates the window and shows it at its normal size
    ''' and position.
    ''' </summary>
    Private Const SW_SHOWNORMAL As Integer = 1
    ''' <summary>
    ''' Declare without a charset modifier marshals as ANSI, which is why the "A" entry point is
    ''' aliased. File names or parameters with characters outside the system code page will not
    ''' reach the shell intact.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" ( _
        ByVal hwnd As IntPtr, _
        ByVal lpOperation As String, _
        ByVal lpFile As String, _
        ByVal lpParameters As String, _
        ByVal lpDirectory As String, _
        ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' This is CR LF in percent-encoding. It gives line breaks in text carried inside a URI, where
    ''' a literal vbCrLf is not allowed.
    ''' </summary>
    Private Const saltoLinea As String = "%0D%0A"

    Private porcSplit As Double

    ''' <summary>
    ''' The spaces are part of the separator, so joined text reads "a | b" rather than "a|b".
    ''' </summary>
    Private separatorString As String = " | "

    ''' <summary>
    ''' InitializeComponent must run first. Until it does, every WithEvents control field is Nothing
    ''' and no Handles clause is wired, because each handler is attached only when its field is
    ''' assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base XtraForm is disposed even when disposing one of the
        ' designer components throws.
        Try
            ' components stays Nothing when the designer placed no component that needs a
            ' container. The check also skips it on the finalizer path, when disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
