' Holds the state shared by one partial piece of a form class: grid controls, public identifier
' and name strings, display flags, location strings and a manager object; its constructor builds
' the designer controls, and its Dispose override releases designer components before the base
' form.
Imports DevExpress.Map
Imports DevExpress.Spreadsheet
Imports DevExpress.Spreadsheet.Charts
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils

Imports System.ComponentModel
Imports System.Deployment.Application
Imports System.Drawing.Imaging

Namespace SIMMIX_RED
Public Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms
    Private toolTipController As DevExpress.Utils.ToolTipController = New DevExpress.Utils.ToolTipController()
    ''' <summary>
    ''' With no As clause this class-level field is typed Object, holding a boxed Boolean.
    ''' </summary>
    Private mapaCargado = False

    ''' <summary>
    ''' These four untyped fields are also Object; their grid instances are created before the
    ''' constructor body runs InitializeComponent.
    ''' </summary>
    Private MyGrid = New DevExpress.XtraGrid.GridControl(), MyGridView = New DevExpress.XtraGrid.Views.Grid.GridView(), MyGridAsig = New DevExpress.XtraGrid.GridControl(), MyGridViewAsig = New DevExpress.XtraGrid.Views.Grid.GridView()

    ''' <summary>
    ''' Each public string starts as an empty string rather than Nothing.
    ''' </summary>
    Public nomCon As String = "", nomPv As String = "", IdPv As String = "", IdCon As String = "", IdZona As String = "", IdArma As String = "", dirCon As String = "", dirPV As String = "", nombreRed As String = "", nombreCarpeta As String = "", SubEmpresa As String = ""
    Public visibleRed As Boolean = False, oficialRed As Boolean = False, procesoCancelado As Boolean = False

    Dim mostrarMezclados As Boolean = False
    Dim mostrarIds As Boolean = False

    Private localidad As String = ""
    Private provincia As String = ""
    Private cp As String = ""

    Private dsProvincias As New DataSet

    Private _WM_manager As New _WM.RedesManager

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not on the finalizer path where
            ' disposing is False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is disposed even if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
