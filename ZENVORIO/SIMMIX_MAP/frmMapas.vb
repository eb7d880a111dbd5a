' Declares the designer half of a DevExpress map form: the toolbar, docking, tile-navigation and
' map controls it holds as WithEvents fields, the per-form state and helper managers the rest of
' the class works with, and the constructor and Dispose that bracket the form's life. Field
' initializers create the managers and the tramo editor before the constructor body runs
' InitializeComponent, which fills the control fields. Dispose releases the designer's component
' container only when called with disposing True, then always hands off to the base form.
Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base
Imports System.ComponentModel
Imports System.Threading
Imports System.Drawing.Printing

Imports DevExpress.Utils

Namespace SIMMIX_MAP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' BarManager places its bars through the four BarDockControls that follow, one per form edge;
    ''' the bar buttons below belong to it.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnAbrir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrabar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnImprimir As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnLeyenda As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPlanearRuta As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBuscarLugaresCercanos As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMostrarOcultarIndicaciones As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExportarExcel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPushPin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPushPinCompetencia As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Image24 As ImageList
    Friend WithEvents grpMapa As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GbRed As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbSender As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbSenderOwner As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' Every WithEvents field stays Nothing until InitializeComponent assigns it, and assigning one
    ''' hooks any Handles clauses for that control, while reassigning unhooks the previous instance.
    ''' </summary>
    Friend WithEvents ContextMenu1 As ContextMenuStrip
    Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents TimerAct As System.Windows.Forms.Timer
    Friend WithEvents bntLider As DevExpress.XtraEditors.CheckButton
    Friend WithEvents btnDato As DevExpress.XtraEditors.CheckButton
    ''' <summary>
    ''' The tile navigation pane groups its buttons, categories, items and sub-items declared below;
    ''' they are separate objects from the BarButtonItems above.
    ''' </summary>
    Friend WithEvents tnpMenu As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents NavTramos As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavOpc As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents OpcLeyenda As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcPlanear As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcBuscar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcExcel As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents pcFiltros As DevExpress.XtraEditors.PanelControl
    ''' <summary>
    ''' The map surface itself, the control the map managers and print manager below have to work
    ''' with.
    ''' </summary>
    Friend WithEvents MapCtrl As DevExpress.XtraMap.MapControl
    Friend WithEvents btnPrintMapa As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents UC_SeleccionDR1 As UC_SeleccionDR
    Friend WithEvents UC_PushPin1 As UC_PushPin
    Friend WithEvents TileNavPin As DevExpress.XtraBars.Navigation.NavButton
    ''' <summary>
    ''' DockManager owns the DockPanels and their ControlContainers, which host the pushpin, park
    ''' filter, provincial leader and pivot user controls.
    ''' </summary>
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents DockPushPin As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DockMapa As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    ''' <summary>
    ''' DocumentManager with a TabbedView shows Document1 as a tab inside DocumentGroup1.
    ''' </summary>
    Friend WithEvents DocumentManager1 As DevExpress.XtraBars.Docking2010.DocumentManager
    Friend WithEvents TabbedView1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView
    Friend WithEvents DocumentGroup1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup
    Friend WithEvents Document1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.Document
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents TileNavTerritorios As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents territorioBing As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioCPs As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioZonas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioConcesiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents OpcIndicadores As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents TileNavItem1 As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnYellow As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents BtnRed As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents territorioPuntosDeVenta As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnGreen As DevExpress.XtraBars.Navigation.TileNavSubItem
    Friend WithEvents NavFiltros As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents MapaTartaCuotas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents TileNavMapa As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents MapaMatr As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents MapaTartaMatr As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents MapaCuotas As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents DockFiltrosParque As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer2 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents PanelParque As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents UC_FiltrosParque1 As UC_FiltrosParque
    Friend WithEvents NavParque As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioRegiones As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents territorioProvincias As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnInicializar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents NavVN As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnLiderProvincial As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents DockLiderProvincial As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer3 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents UC_LiderProvincial1 As UC_LiderProvincial
    Friend WithEvents DockPivotGrid As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer4 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents PanelPivotCtrl As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelContainer1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents btnRedActual As DevExpress.XtraBars.Navigation.NavButton

#Region " Declaraciones "

    ''' <summary>
    ''' Dim at class level is Private; the shared instance is read once when each form is
    ''' constructed.
    ''' </summary>
    Dim _HttpManager As HttpManager = HttpManager.Instance
    ''' <summary>
    ''' A Const is substituted at each use, so this product identifier cannot change at run time.
    ''' </summary>
    Private Const MyProductOnline As String = "SIMMIX_MAP"

    ''' <summary>
    ''' Empty string, not Nothing, so callers can compare it without a null check before any layer
    ''' is chosen.
    ''' </summary>
    Private capaDatosActiva As String = String.Empty
    ''' <summary>
    ''' Starts False for every new form.
    ''' </summary>
    Private cargando As Boolean = False
    Private contIconoMarcas As Integer = 65
    Private datoARepresentar As String = "Dato"
    Private datosCargados As Boolean
    Private esMapaParque As Boolean = False
    ''' <summary>
    ''' Starts True for each new form instance.
    ''' </summary>
    Private firstmap As Boolean = True
    ''' <summary>
    ''' These managers and the tramo editor are created by field initializers, which VB runs after
    ''' the base XtraForm constructor and before the body of Sub New, so they already exist when
    ''' InitializeComponent runs.
    ''' </summary>
    Dim m_printMapa As New PrintMapa_Manager
    Dim mapaControlManager As New PELRAVEL.MapasCore.MapControlManager
    Dim mapaManager As New PELRAVEL.MapasCore.MapaManager
    Private MapasCon_IDCON As Integer
    Private MapasCon_IDZONA As Integer
    Private MapasCon_MARCA As String
    Private medidaMapa As String = String.Empty
    ''' <summary>
    ''' Default colour in effect until other code assigns a different one.
    ''' </summary>
    Private selectedColor As System.Drawing.Color = Color.DarkSeaGreen
    Private sqlMapas As String = String.Empty
    Private uc_colores As New ListaToTramos.UC_EdTramosMapa
    ''' <summary>
    ''' Public and untyped, so any code holding the form can add to it and readers must cast each
    ''' element.
    ''' </summary>
    Public ArrTramos As New ArrayList
    ''' <summary>
    ''' Both separators start empty and hold no culture value until other code sets them.
    ''' </summary>
    Public cultureDecimalSeparator As String = String.Empty
    Public cultureMillesSeparator As String = String.Empty
    ''' <summary>
    ''' Resolved once per form at construction; a later change to the user's Documents folder does
    ''' not reach an already open form.
    ''' </summary>
    Public PathTemp As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    Private m_liderProvincial As New liderProvincial_Manager
    ''' <summary>
    ''' One custom map element is created per form; nothing here adds it to a layer.
    ''' </summary>
    Private _item As New DevExpress.XtraMap.MapCustomElement

#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the control fields are assigned before any other code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Marked so the debugger steps over this routine by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True for an explicit Dispose and False from the finalizer, where managed
        ' objects must not be touched; AndAlso also skips the call when no component container was
        ' created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases so the base form releases its window handle and child controls even
        ' when the container was Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
