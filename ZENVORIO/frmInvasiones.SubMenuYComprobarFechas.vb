' Builds popup submenu entries and turns the form's year and month selections into the date
' strings that later queries read from VarConsultas. CargarSubMenu adds a new submenu to a popup
' and returns it so callers can attach child items. ComprobarFechas resets the filter fields and
' writes each date in three layouts.
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPivotGrid
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

    Private Function CargarSubMenu(ByRef PopUp As PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String) As BarSubItem

        Dim NewBarItem As New BarSubItem

        NewBarItem.Tag = MyTag
        NewBarItem.Caption = MyCaption
        NewBarItem.Name = MyName

        ' The item is added before it is returned, so the caller gets an item already in the menu.
        PopUp.AddItem(NewBarItem)

        Return NewBarItem

    End Function

    Public Sub ComprobarFechas()
        With VarConsultas
            ' Clearing these first keeps an earlier query's filters and sender from carrying into
            ' the next one.
            .Saltar = False
            .WhereT = ""
            .WhereM = ""
            .SenderName = ""
            ' The "00" format pads the month number, so year 2020 and month number 3 give
            ' "2020-03-01".
            .FechaDesde = Dev_LstAñoDesde.SelectedItem.ToString & "-" & Format(Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00") & "-01"
            .FechaDesdeFormat = "01/" & Format(Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00") & "/" & Dev_LstAñoDesde.SelectedItem.ToString
            .FechaDesdeFormat2 = Dev_LstAñoDesde.SelectedItem.ToString & Format(Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00") & "01"
            .FechaHasta = Dev_LstAñoHasta.SelectedItem.ToString & "-" & Format(Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00") & "-" & Funciones.GetLastDayMes(Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), Dev_LstAñoHasta.SelectedItem.ToString)
            ' Both Hasta formats use day 01, while FechaHasta uses the month's last day.
            .FechaHastaFormat = "01/" & Format(Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00") & "/" & Dev_LstAñoHasta.SelectedItem.ToString
            .FechaHastaFormat2 = Dev_LstAñoHasta.SelectedItem.ToString & Format(Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00") & "01"

            .SelAñoDesde = Dev_LstAñoDesde.SelectedItem.ToString
            .SelAñoHasta = Dev_LstAñoHasta.SelectedItem.ToString
            .SelMesDesde = Format(Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString), "00")
            .SelMesHasta = Format(Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString), "00")
        End With
    End Sub

End Class
