' Declares the state of a selection user control: two public events, Boolean flags, public strings
' for query and filter text, a month-name array, date counters and two manager instances, with a
' constructor that builds its controls.
Imports System.Windows.Forms
Imports System.Windows.Forms.ListBox
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports ZENVORIO.SIMMIX_MAP.NEW.Model_Data
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraBars
Imports ZENVORIO.SIMMIX_QUERYS
Imports FarsiLibrary.Win
Imports DevExpress.Spreadsheet.Functions

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR

    Public Event Aplicar As AplicarEventHandler
    Public Event Cerrar As CerrarEventHandler

    Private cargando As Boolean = False
    Private limpiando As Boolean = False
    Private cargandoFechas As Boolean = False
    Private Tab As FATabStripItem


    ''' <summary>
    ''' These public strings start as empty strings rather than Nothing, so callers can compare or
    ''' concatenate them before anything is assigned.
    ''' </summary>
    Public ultimaConsulta As String = String.Empty
    Public filtrosUltimaConsulta As String = String.Empty

    Public consultaCargada As String = String.Empty
    Public filtrosConsultaCargada As String = String.Empty
    Public varV_consultaCargada As String = String.Empty
    Public varH_consultaCargada As String = String.Empty
    Public varF_consultaCargada As String = String.Empty
    Public varM_consultaCargada As String = String.Empty


    Private lstList As String = String.Empty
    ''' <summary>
    ''' Split yields a zero-based array of twelve names, so month number 3 maps to Meses(2),
    ''' "Marzo".
    ''' </summary>
    Private Meses() As String = Split("Enero,Febrero,Marzo,Abril,Mayo,Junio,Julio,Agosto,Septiembre,Octubre,Noviembre,Diciembre", ",")
    Private esBtnIncremento As Boolean = False

    ''' <summary>
    ''' Without initializers these default to 0 and Date.MinValue.
    ''' </summary>
    Private diasTotales As Integer
    Private fechaUltimaMat As Date

    Public filtrosConsultaActual As String = String.Empty

    Private informe As String = String.Empty
    Private datosCargados As Boolean
    ''' <summary>
    ''' Starts True, unlike datosCargados, which defaults to False.
    ''' </summary>
    Private hayCambioSeleccion As Boolean = True

    ''' <summary>
    ''' Both references are read from Instance when each control is created.
    ''' </summary>
    Private _HttpManager As PELRAVEL_Base.HttpManager = PELRAVEL_Base.HttpManager.Instance
    Private m_fetchData As FetchData_Manager = FetchData_Manager.Instance

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

End Namespace
