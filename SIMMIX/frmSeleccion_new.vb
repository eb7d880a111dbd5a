' Declares the controls and state of a DevExpress form: group boxes that each hold a list box, a
' label, a logo picture, a bar button with two popup menus, and three plain per-form fields.
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting
Imports Nevron.UI.WinForm.Controls
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports FarsiLibrary.Win
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    'Variable requerida por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelControl1 As LabelControl
    Friend WithEvents Logo As PictureBox
    ''' <summary>
    ''' These controls are declared WithEvents so that handler methods in this partial class can
    ''' attach to their events with Handles clauses.
    ''' </summary>
    Friend WithEvents GrpAcabados As GroupControl
    Friend WithEvents Dev_LstAcabados As ListBoxControl
    Friend WithEvents PanelControl1 As PanelControl
    Friend WithEvents GrpPMA As GroupControl
    Friend WithEvents Dev_LstPMA As ListBoxControl
    Friend WithEvents GrpBatalla As GroupControl
    Friend WithEvents Dev_LstBatalla As ListBoxControl
    Friend WithEvents GrpAM As GroupControl
    Friend WithEvents Dev_LstAM As ListBoxControl
    Friend WithEvents btnInformeRedModificada As BarButtonItem
    Friend WithEvents PopupMenu1 As PopupMenu
    Friend WithEvents PopInformeRedModificada As PopupMenu

    ''' <summary>
    ''' Dim at class level makes these fields Private, and none is initialised here, so they start
    ''' as Nothing, 0 and Date.MinValue until they are assigned.
    ''' </summary>
    Dim Tab As FATabStripItem

    Dim diasTotales As Integer
    Dim fechaUltimaMat As Date

End Class
