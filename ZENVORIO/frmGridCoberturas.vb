' Declares the controls and state of a DevExpress form that shows data in a banded grid. The grid
' has a Marca column and one Merc and Pob column pair for each step of 5 from 5 to 60, plus a
' Mas60 pair. Each pair has a matching percentage pair. A bar manager carries the toolbar buttons
' and a check editor for the format option. Public fields carry a date range, channels, a
' territory option, an id list and red values. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmGridCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ImageUsers As System.Windows.Forms.ImageList
    Friend WithEvents Image48 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Owns the bar items and the four dock controls declared after it, which host the toolbars on
    ''' each edge of the form.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BtnConcesion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BtnExportar As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The grid control and the view declared for it; WithEvents lets handlers bind to their events
    ''' with Handles clauses.
    ''' </summary>
    Friend WithEvents grdDatos As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvDatos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarBtnCerrar As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A second grid control, declared Public rather than Friend WithEvents, so code outside the
    ''' assembly can reach it but no Handles clause can bind to its events.
    ''' </summary>
    Public gridControl1 As DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' Thirteen Merc/Pob pairs, one for each step from 5 to 60 and one for Mas60, plus colMarca,
    ''' make 27 banded columns. Declared Private without WithEvents, they can only be reached from
    ''' inside this class.
    ''' </summary>
    Private colMarca As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc25 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob25 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc30 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob30 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc35 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob35 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc40 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob40 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc45 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob45 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc50 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob50 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc55 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob55 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMerc60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPob60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colMercMas60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPobMas60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    ''' <summary>
    ''' The percentage counterparts of the Merc/Pob columns above, 26 in all, one for each step
    ''' column.
    ''' </summary>
    Private colPorcenMerc5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob5 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob10 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob15 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob20 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc25 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob25 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc30 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob30 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc35 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob35 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc40 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob40 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc45 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob45 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc50 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob50 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc55 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob55 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMerc60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPob60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenMercMas60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    Private colPorcenPobMas60 As DevExpress.XtraGrid.Views.BandedGrid.BandedGridColumn
    ''' <summary>
    ''' A BarEditItem has no editor of its own. It shows the repository check edit declared below,
    ''' so the toolbar item and chkFormato must stay paired.
    ''' </summary>
    Friend WithEvents BarChkFormato As DevExpress.XtraBars.BarEditItem
    Friend WithEvents chkFormato As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Forty bands: gridMarca, then a group band with Merc and Pob bands for each of the twelve
    ''' steps, then the same three for Mas60. A column shows only when it is placed under a band.
    ''' </summary>
    Friend WithEvents gridMarca As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos5 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos5 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos5 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos10 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos10 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos10 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos15 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos15 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos15 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos20 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos20 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos20 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos25 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos25 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos25 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos30 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos30 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos30 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos35 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos35 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos35 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos40 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos40 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos40 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos45 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos45 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos45 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos50 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos50 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos50 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos55 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos55 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos55 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMenos60 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMenos60 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMenos60 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMas60 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridMercMas60 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents gridPobMas60 As DevExpress.XtraGrid.Views.BandedGrid.GridBand
    Friend WithEvents GalleryDropDown1 As DevExpress.XtraBars.Ribbon.GalleryDropDown

    ''' <summary>
    ''' Desde and hasta are Public DateTime fields, so they start at DateTime.MinValue until some
    ''' code assigns them.
    ''' </summary>
    Public desde As DateTime
    Public hasta As DateTime
    ''' <summary>
    ''' Public String fields are Nothing until assigned, so code that reads canales or listaIds must
    ''' allow for Nothing.
    ''' </summary>
    Public canales As String
    ''' <summary>
    ''' An Integer field that defaults to 0 until assigned.
    ''' </summary>
    Public opcionTerritorio As Integer
    Public listaIds As String

    ''' <summary>
    ''' Two forms of the same kind of data: listaMarcas is a single string that starts as Nothing,
    ''' and lstMarcas is a list created empty with the form.
    ''' </summary>
    Private listaMarcas As String
    Private lstMarcas As New List(Of String)

    ''' <summary>
    ''' Created with the form, so it is never Nothing on first use, only empty.
    ''' </summary>
    Private listaProvincias As New List(Of String)
    ''' <summary>
    ''' Not created here, so it stays Nothing until a DataSet is assigned; reading its tables before
    ''' that throws a NullReferenceException.
    ''' </summary>
    Private MyCPs As DataSet

    ''' <summary>
    ''' Public strings that start as Nothing, open to code outside the form.
    ''' </summary>
    Public idRed As String
    Public marcaRed As String
    Public seleccion As String

    ''' <summary>
    ''' A Single that starts at 0; its name refers to a vertical print position.
    ''' </summary>
    Private printY As Single

    ''' <summary>
    ''' Created with the form, so it starts as an empty DataSet with no tables.
    ''' </summary>
    Private MyDsGrid As New DataSet

    ''' <summary>
    ''' Starts False, so values are not in the millions mode until this flag is set.
    ''' </summary>
    Private mostrarEnMillones As Boolean = False

    ''' <summary>
    ''' The band whose header marks the current sort. It is Nothing until a band is assigned.
    ''' </summary>
    Private sorted_band As DevExpress.XtraGrid.Views.BandedGrid.GridBand = Nothing

    ''' <summary>
    ''' InitializeComponent must run first, because every control field above is Nothing until it
    ''' returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs even if disposing the components
        ' container throws.
        Try
            ' Disposing is False when the call comes from the finalizer. Then other managed
            ' objects may already be finalized, so only the base form's own cleanup runs. The null
            ' check covers a form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in both the explicit and the finalizer paths, so the base form always releases
            ' its window handle and its child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
