' Declares the designer-side part of a DevExpress form, holding its tile navigation items,
' dashboard viewer, button, labels and five timers as WithEvents fields so that handlers elsewhere
' in the partial class can bind to them with Handles clauses. The constructor builds the controls
' through InitializeComponent, and Dispose releases the component container before the base form.
Imports DevExpress.XtraBars.Navigation
Imports Instalador

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, reassigning one detaches its Handles-bound handlers
    ''' from the old object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents PVDesarrollo As TileNavSubItem
    Friend WithEvents VNConsultar As TileNavSubItem
    Friend WithEvents VNDesarrollo As TileNavSubItem
    Friend WithEvents PVConsultar As TileNavSubItem
    Friend WithEvents NavCatSeg As TileNavCategory
    Friend WithEvents SegConsultar As TileNavItem
    Friend WithEvents NavPostVenta As TileNavItem
    Friend WithEvents SegMantenimiento As TileNavItem
    Friend WithEvents btnRecordarContraseña As NavButton
    Friend WithEvents NavVN As TileNavItem
    Friend WithEvents grpProgress As System.Windows.Forms.GroupBox
    Friend WithEvents DashboardViewer1 As DevExpress.DashboardWin.DashboardViewer
    Friend WithEvents sbManualDash As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblVer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Timer10 As System.Windows.Forms.Timer
    Friend WithEvents Timer20 As System.Windows.Forms.Timer
    Friend WithEvents Timer30 As System.Windows.Forms.Timer
    Friend WithEvents Timer40 As System.Windows.Forms.Timer
    Friend WithEvents Timer50 As System.Windows.Forms.Timer
    Friend WithEvents labelCopyright As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' This field initializer runs for each new form before the constructor body, so the model
    ''' already exists when InitializeComponent is called.
    ''' </summary>
    Dim o_entornoInstalacion As New EntornoInstalacionModel
    ''' <summary>
    ''' This field is Nothing until a caller assigns it.
    ''' </summary>
    Public versionSIMMIX As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form invalida a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if releasing the container throws.
        Try
            ' The container is released only on explicit disposal, not when disposing is False,
            ' and only if it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
