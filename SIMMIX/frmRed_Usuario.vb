' Form-level state for a partial form class: fixed strings for tab and action names, string fields
' for filter values, grid instances built when the form is created, and public fields that other
' code can read or set.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmRed_Usuario

#Region "DECLARACIONES"
    Private toolTipController As New DevExpress.Utils.ToolTipController
    Private cargando As Boolean = False

    Const constTabMANTENIMIENTO As String = "MANTENIMIENTO"
    Const constTabASIGNACION As String = "ASIGNACION"

    ''' <summary>
    ''' Each action is a fixed string, so the current action can be compared as text.
    ''' </summary>
    Const constAccionInsertar As String = "INSERTAR"
    Const constAccionEditar As String = "EDITAR"
    Const constAccionBorrar As String = "BORRAR"

    Dim varAsigProvincia, varAsigMunicipio, varAsigCP, varAsigCPall As String
    Dim varMantAM, varMantZona, varMantConcesion, varMantPv As String
    Dim varMantReg, varMantProvincia As String
    Dim sqlWhereAsigOrMant, sqlWhereAsigOrMantAll As String
    Dim accionGrupo As String
    ''' <summary>
    ''' Declared as Object but starts as the Boolean False, so it works as a flag.
    ''' </summary>
    Dim mapaCargado As Object = False
    ''' <summary>
    ''' These grids are created with the form, before any handler runs, and typed as Object, so
    ''' calls on them are resolved at run time.
    ''' </summary>
    Dim MyGrid As Object = New DevExpress.XtraGrid.GridControl
    Dim MyGridView As Object = New DevExpress.XtraGrid.Views.Grid.GridView
    Dim MyGridAsig As Object = New DevExpress.XtraGrid.GridControl
    Dim MyGridViewAsig As Object = New DevExpress.XtraGrid.Views.Grid.GridView
    Public nomCon As String = ""
    Public IdCon As String = ""
    Public IdZona As String = ""
    Public dirCon As String = ""
    Public nombreRed As String = ""
    Public visibleRed As Boolean = False
    Public procesoCancelado As Boolean = False

    Private mostrarMezclados As Boolean = False
    Private mostrarIds As Boolean = False
#End Region 'DECLARACIONES

    ''' <summary>
    ''' InitializeComponent runs here, so the designer's controls exist before any later code uses
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
