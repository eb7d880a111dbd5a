' Partial class of a DevExpress form that holds its state fields (flags, strings for the last-run
' and loaded query with their filters and variables, Spanish month names), builds the controls in
' the constructor and releases them on disposal.
Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    'Requerido por el Diseñador de Windows Forms

#Region "Variables"

    Private cargando As Boolean = False
    Private limpiando As Boolean = False
    Private cargandoFechas As Boolean = False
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
    ''' Split gives a zero-based array of twelve names, so "Enero" sits at index 0 and a month
    ''' numbered 1 to 12 must be reduced by one.
    ''' </summary>
    Dim Meses() As String = Split("Enero,Febrero,Marzo,Abril,Mayo,Junio,Julio,Agosto,Septiembre,Octubre,Noviembre,Diciembre", ",")

    Dim esBtnIncremento As Boolean = False 'Para saber si se esta haciendo un incremento o decremento en las fechas

    Public filtrosConsultaActual As String = ""
    Private informe As String = ""

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                ' Setting Tab to Nothing after disposing it makes a repeated Dispose call skip it.
                If Me.Tab IsNot Nothing Then
                    Me.Tab.Dispose()
                    Me.Tab = Nothing
                End If
            End If
        Finally
            ' Finally makes the base disposal run even when releasing components or Tab throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
