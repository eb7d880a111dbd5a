' Declares, as one part of a DevExpress XtraForm, the form's controls as WithEvents fields
' together with its private and public state fields. The controls are two grid controls each
' paired with a grid view, labels, check boxes, buttons and a tile navigation pane with its
' categories, items and nav buttons. The other fields hold flags, strings, a data set, a filter
' object and grid references.
Namespace SIMMIX_SEG
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts as Nothing until a container is assigned to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, methods can attach to these controls' events through Handles clauses, and
    ''' assigning a new object to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents grdCliente As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvCliente As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdAsignacion As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAsignacion As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarBtnAsignar As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents lblDatoLastMod As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLastMod As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDatoFechaDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFechaDescarga As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNombreEmpresa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEmpresa As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkMostrarTodas As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnirFilas As System.Windows.Forms.CheckBox
    Friend WithEvents BarBtnBorrar As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnMostrarAllSubseg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMostrarTodosSeg As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tnpMenu As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents navAsignar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents tilenavSegmentos As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents tilenavSubSeg As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents navImprimir As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents segEditar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents segBorrar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents subsegInsertar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents subsegEditar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents subsegBorrar As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents navPublicar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navBorrar As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents navMantener As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents DefaultLookAndFeel_SEG As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents segInsertar As DevExpress.XtraBars.Navigation.TileNavItem

    ''' <summary>
    ''' Boolean fields start as False and String fields as Nothing until they are assigned.
    ''' </summary>
    Private cargando As Boolean
    Private Var_Mercado As String
    Private Var_Seg As String
    Private Var_SubSeg As String

    ''' <summary>
    ''' Starts as Nothing, so it must be assigned before its tables are read.
    ''' </summary>
    Private MyDataSet As DataSet
    Private Continuar As Boolean
    ''' <summary>
    ''' Created with the form, so it is not Nothing unless reassigned; its type is nested in
    ''' frmSegmentacion2.
    ''' </summary>
    Private MyFiltros As New frmSegmentacion2._Filtros
    ''' <summary>
    ''' Typed as Object, so member calls through it are late bound and need Option Strict Off. Its
    ''' GridControl is created with the form and is a separate instance from grdCliente and
    ''' grdAsignacion.
    ''' </summary>
    Private MyGrid As Object = New DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' Also typed as Object, but it starts as Nothing and has to be set before any member is called
    ''' on it.
    ''' </summary>
    Private MyGridView As Object

    Private todasMarcadas As Boolean
    Private mostrarMezclados As Boolean
    ''' <summary>
    ''' Public fields, so code outside the class can read and set them directly.
    ''' </summary>
    Public procesoCancelado As Boolean
    Public nombreSeg As String
    Public nombreCarpeta As String
    Public visibleRed As Boolean
    Public marcaIcono As String

End Class
End Namespace
