' Declares private state for one part of a DevExpress XtraForm: string fields, a string meant for
' SQL WHERE text, an action string with three string constants, and two Integer fields each paired
' with a Boolean field.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Navigation
Imports _WM

Namespace SIMMIX_RED
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Variables Generales"

#Region "Variables Generales del Formulario"
#End Region

#Region "Variables Generales Grids"

#End Region

#Region "Variables Generales Redes"
#End Region

#Region "Opciones de visualizacion"
#End Region

#Region "Ubicacion"
#End Region

#End Region


#Region "Grids Asignacion/Mantenimiento"

#Region "relativos a Grid"
    ''' <summary>
    ''' These strings start as Nothing, not an empty string, until something assigns them, so a
    ''' reader must check for Nothing before using them.
    ''' </summary>
    Private varAsigProvincia As String
    Private varAsigMunicipio As String
    Private varAsigCP As String
    Private varAsigCPall As String
    Private varMantAM As String
    Private varMantZona As String
    Private varMantConcesion As String
    Private varMantPV As String
    Private varMantReg As String
    Private varMantProvincia As String

    Private sqlWhereAsigOrMant As String

    ''' <summary>
    ''' Three text constants follow, and each is fixed when the code is compiled.
    ''' </summary>
    Private accionGrupo As String
    Const constVACIO As String = "VACIO"

    Const constTabASIGNACION As String = "ASIGNACION"

    Const constAccionBorrar As String = "BORRAR"
#End Region

#Region "relativos a Split del territorio del pv"

    ''' <summary>
    ''' Each Integer starts at 0 until it is assigned.
    ''' </summary>
    Private splitOriginal As Integer
    Private splitOriginalAsig As Integer

    ''' <summary>
    ''' Each Boolean starts as False until it is assigned.
    ''' </summary>
    Private CambioSplitOriginal As Boolean
    Private CambioSplitOriginalAsig As Boolean


#End Region

#End Region

#Region "Mapas Geopack"

#End Region

#Region "RedesManager"


#End Region

End Class
End Namespace
