' Declares the controls, state fields and lifetime plumbing of a DevExpress XtraForm that holds
' combo boxes, check boxes, time edits, a toggle switch, a radio group, a web browser and a tile
' navigation pane. Event handlers elsewhere in the partial class bind to these controls through
' their WithEvents fields. Public and Friend fields carry ids, range strings, SQL fragments and
' numeric factors that outside code reads or sets directly. The constructor builds the controls,
' and Dispose releases the component container before the base form.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Alerter
Imports System.Data.SqlClient
Imports System.Deployment.Application

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in other parts of this partial class attach to these
    ''' controls' events, so renaming or removing a field here breaks those handlers.
    ''' </summary>
    Friend WithEvents txtMarketShare As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkMarketShare As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents labelVolumenMercadoActual As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelVentasMercadoActual As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labelMarketShareActual As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkPermitirInvasiones As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbRedesNumSim As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents labelRedSimulacion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbRedesSim As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnAdminRed As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rgOperacion As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chkMSNSAgentes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblCanalCalculo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbCanalCalculo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dateFrom As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents dateTo As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents Dev_TabDashboard As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents wbDashboardZENTEMEX As System.Windows.Forms.WebBrowser
    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents NavGenerar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents NavInforme As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents NavSimulacion As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents NavComparacion As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents TileNavCategory3 As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents Logo As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents labelMetodo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents metodoSwitch As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents chkPermitirInvasionesConcesiones As DevExpress.XtraEditors.CheckEdit

    Private cargando As Boolean = False

    ''' <summary>
    ''' Other code reads and writes these fields directly, with no validation or change
    ''' notification; the integers read 0 and nom_redSim reads Nothing until something assigns them.
    ''' </summary>
    Public id_red As Integer
    Public id_redSim As Integer
    Public nom_redSim As String
    ''' <summary>
    ''' The string fields start as empty strings, so concatenating or comparing them before
    ''' assignment never meets Nothing.
    ''' </summary>
    Public strDesdeVentas As String = ""
    Public strHastaVentas As String = ""
    Public strDesdeCalculos As String = ""
    Public strHastaCalculos As String = ""
    Public strFiltro As String = ""
    Public sqlCpost As String = ""
    Public sqlCpostRegionesDefectoMarca As String = ""
    Public sqlIdprov As String = ""
    Public sqlIdprovRegionesDefectoMarca As String = ""
    ''' <summary>
    ''' These two factors start at 1 rather than the Double default of 0.
    ''' </summary>
    Public variacionVentasMarca As Double = 1
    Public marketShare As Double = 1
    Public segmentacion_empresa As Integer

    Public mercados_empresa As String = ""
    Friend regionesDefectoMarca As String = ""
    Friend regionesIDDefectoMarca As String = ""
    Public mercadoDepuradoMarca As String = ""
    Public uso_ventas As Boolean = True

    ''' <summary>
    ''' InitializeComponent runs first so the control fields above exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure MyBase.Dispose still runs if releasing the component container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True,
            ' and only if the container was created; AndAlso skips the Nothing check when
            ' disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
