' Part of the frmInvasiones form: it holds string state for query text and filters, builds the
' designer controls in the constructor, and frees the components container before the base form is
' disposed.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports _Fechas
Imports _SharedLibrary
Imports _SharedLibrary.modGeneral
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Utils.Filtering
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid.Customization
Imports ZENVORIO.CS_Tipos
Imports ZENVORIO.modGeneral
Imports DevExpress.XtraPrinting


Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' These public query and filter fields start as empty strings, not Nothing, so string reads
    ''' and comparisons on them work before any value is assigned.
    ''' </summary>
    Public ultimaConsulta As String = ""
    Public filtrosUltimaConsulta As String = ""
    Public consultaCargada As String = ""
    Public filtrosConsultaCargada As String = ""
    Public varV_consultaCargada As String = ""
    Public varH_consultaCargada As String = ""
    Public varF_consultaCargada As String = ""
    Public varM_consultaCargada As String = ""

    Dim lstList As String = ""
    ''' <summary>
    ''' Split gives a 12-element zero-based array of Spanish month names, so index 0 is January and
    ''' index 11 is December.
    ''' </summary>
    Dim Meses() As String = Split("Enero,Febrero,Marzo,Abril,Mayo,Junio,Julio,Agosto,Septiembre,Octubre,Noviembre,Diciembre", ",")
    Private esBtnIncremento As Boolean = False

    Public filtrosConsultaActual As String = ""
    Private informe As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, base disposal still runs even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms

End Class
