' Partial class for a DevExpress user control that combines a map with zone, search, push-pin and
' installation-by-radius panels, held in the Friend WithEvents fields below. Each instance creates
' its own map and selection managers when it is constructed. On disposal, the control releases its
' component container, then asks _MapaManager to detach maps from MapCtrl, and finally hands off
' to the base class.
Imports DevExpress.XtraEditors
Imports PELRAVEL.MapasCore
Imports DevExpress.XtraMap

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMapaSeleccion
    Inherits XtraUserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if releasing the components or removing
        ' the maps throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
                ' Maps are detached only on an explicit Dispose(True) and only when the components
                ' container exists. A finalizer call with disposing False skips this step, and so
                ' does a Nothing container.
                _MapaManager.QuitarMapas(MapCtrl)
            End If
        Finally
            ' Runs on both the disposing and the finalizer path, so base cleanup is never skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnMostrarZonas As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GCZona As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lstZonas As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents TileNavCategory3 As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents btnPuntosVenta As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents btnIndicador As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents GCInstalacionPorRadio As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnGenInstalacion As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnBuscar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents btnGenerarInstalacion As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spinEditRadConducc As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents GCBuscar As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnBuscarCP As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lookUpEditMuniFind As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LookUpEditCPFind As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LookUpEditCP As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents TileNavPin As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents DockPushPin As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanel2 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents UC_PushPin1 As ZENVORIO.UC_PushPin

#Region "Declaraciones"

#Region "Bindgroup rings"
    ''' <summary>
    ''' Declared without New, so it stays Nothing until something assigns it.
    ''' </summary>
    Private uc_colores As ListaToTramos.UC_EdTramosMapa
#End Region

    ''' <summary>
    ''' These three managers are created by field initializers, which VB runs before the constructor
    ''' body, so they already exist when InitializeComponent runs. _MapaManager is the one Dispose
    ''' uses.
    ''' </summary>
    Private _MapControlManager As New MapControlManager
    Private _MapaManager As New MapaManager
    Private m_mapaSeleccion As New mapaSeleccion_Manager
    Private deseleccionarTodosLosItemsDelMapa As Boolean = False

#End Region

#Region "Properties"
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Public mapa As String = ""
#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Public flag that stays False unless a caller sets it.
    ''' </summary>
    Public crearMapaDesdeMantenimiento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region


#Region "Methods"

    ''' <summary>
    ''' Both load flags start False, one per lookup list.
    ''' </summary>
    Dim CpsCargados As Boolean = False
    Dim MunisCargados As Boolean = False

#End Region

End Class
