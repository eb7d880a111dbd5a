' Declares the fields of a DevExpress XtraForm partial class, mixing designer-style controls with
' private state. Toolbar items and tile-navigation items are Friend WithEvents, so Handles clauses
' anywhere in the class can bind to their events and they stay reachable across the assembly. The
' private fields hold form state that, as declared, starts at the language defaults.
Imports System.Deployment.Application
Imports Instalador
Imports PlugIn_Interfaces
Imports PELRAVEL_Base
Imports InfSiglo21, ConsultasSiglo21
Imports Microsoft.VisualBasic.PowerPacks
Imports PELRAVEL.MapasCore
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Diagram.Core
Imports DevExpress.XtraBars
Imports NorraNix.ListBox_Classes
Imports PELRAVEL.MapasCore.DatosAnalisis
Imports NorraNix.ListBox_Classes.LB_Explorer
Imports DevExpress.DashboardCommon
Imports DevExpress.XtraLayout.Filtering.Template
Imports DevExpress.XtraCharts.Localization
Imports DevExpress.Data.Filtering
Imports DevExpress.Map.Kml.Model
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.Utils.Controls
Imports System.Drawing.Printing
Imports DevExpress.XtraRichEdit.Layout.Engine
Imports DevExpress.XtraReports.Design
Imports DevExpress.CodeParser
Imports DevExpress.XtraMap.Native
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Filtering
Imports Microsoft.VisualBasic.Logging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields rewire any Handles subscriptions when reassigned, so replacing one of
    ''' these items at runtime moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents BarBtnInf As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarBtnTramos As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' BarCheckItem keeps a checked state between clicks, unlike the BarButtonItem fields above.
    ''' </summary>
    Friend WithEvents BarTotalTerritorio As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarTotalProducto As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents IC As InicioCubo
    Friend WithEvents BarTerr As DevExpress.XtraBars.BarStaticItem

    Friend WithEvents TileNavPane1 As DevExpress.XtraBars.Navigation.TileNavPane
    Friend WithEvents NavGenerar As DevExpress.XtraBars.Navigation.TileNavCategory
    Friend WithEvents NavHelp As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents GenerarPumpOut As DevExpress.XtraBars.Navigation.TileNavItem
    Friend WithEvents NavConcesiones As DevExpress.XtraBars.Navigation.NavButton
    Friend WithEvents GenerarPumpIn As DevExpress.XtraBars.Navigation.TileNavItem

    ''' <summary>
    ''' Boolean fields start as False until code sets them.
    ''' </summary>
    Private cargando As Boolean
    Private limpiando As Boolean
    Private cargandoFechas As Boolean
    ''' <summary>
    ''' Starts as Nothing, so any member use before assignment raises NullReferenceException.
    ''' </summary>
    Private Tab As FarsiLibrary.Win.FATabStripItem
    ''' <summary>
    ''' Starts at 0, and the Date field below starts at Date.MinValue, until assigned.
    ''' </summary>
    Private diasTotales As Integer
    Private fechaUltimaMat As Date

End Class
