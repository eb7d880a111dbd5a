' Builds and shows a cascading popup menu of the user's sales network when the assign element is
' clicked. The click handler first requires at least one row in the grid of the active tab. It
' then disposes the menu built on the previous click through LiberarEnlaces, which walks sub-menus
' depth first. It reads one joined, ordered row per point of sale and turns consecutive rows into
' an Arma, Zona, Concesión and point-of-sale hierarchy. The field popupmenu5Anterior is the only
' state kept between clicks.
Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the menu shown by the last click; the next click disposes it with all its items before
    ''' building a new one, so menus do not accumulate on BarManager1.
    ''' </summary>
    Private popupmenu5Anterior As DevExpress.XtraBars.PopupMenu

    ''' <summary>
    ''' Disposes every bar item reachable from the given links, recursing into each sub-item's own
    ''' links before disposing the sub-item itself.
    ''' </summary>
    Private Sub LiberarEnlaces(links As DevExpress.XtraBars.BarItemLinkCollection)
        ' Items are copied out first, so the disposal loop below does not iterate the link
        ' collection it is tearing down.
        Dim items As New System.Collections.Generic.List(Of DevExpress.XtraBars.BarItem)
        For i As Integer = 0 To links.Count - 1
            items.Add(links(i).Item)
        Next
        For Each item As DevExpress.XtraBars.BarItem In items
            If TypeOf item Is DevExpress.XtraBars.BarSubItem Then
                LiberarEnlaces(CType(item, DevExpress.XtraBars.BarSubItem).ItemLinks)
            End If
            item.Dispose()
        Next
    End Sub

    Private Sub navAsignar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navAsignar.ElementClick
        ' Only the two grid tabs are checked; with any other tab selected the menu is built
        ' without a row check.
        Select Case Dev_DockTab.SelectedTabPage.Name
            Case "Dev_Mantenimiento"
                If gvMantenimiento.RowCount < 1 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Para cambiar territorio entre los niveles de la red, primero tiene que estar seleccionado algún territorio.", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
            Case "Dev_Asignacion"
                If gvAsignacion.RowCount < 1 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Para cambiar territorio los niveles de la red, primero tiene que estar seleccionado algún territorio.", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
        End Select

        ' Creo el PopupMenu
        If popupmenu5Anterior IsNot Nothing Then
            LiberarEnlaces(popupmenu5Anterior.ItemLinks)
            popupmenu5Anterior.Dispose()
        End If
        Dim popupmenu5 As DevExpress.XtraBars.PopupMenu = New DevExpress.XtraBars.PopupMenu
        ' Stored before it is filled, so the next click can release this menu together with every
        ' item added below.
        popupmenu5Anterior = popupmenu5
        With popupmenu5
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .ShowCaption = True
        End With

        Dim sSQL As String = ""
        ' Returns one row per point of sale, joined from arma to zona to concesión on EMPRESA and
        ' IDUNICO at each step, for the user's company and unique id, excluding arma 99. Single
        ' quotes in those values are doubled. The ORDER BY keeps rows of the same branch
        ' consecutive, which the grouping loop relies on.
        sSQL = "SELECT arma_7.IDARMA,ArMa_7.NOMBRE as ANOMBRE," & _
                        "zona_7.IDZONA,zona_7.NOMBRE AS ZNOMBRE," & _
                        "concesion_7.IDCONCESION,concesion_7.NOMBRE AS CNOMBRE," & _
                        "puntosventa_7.IDPV,puntosventa_7.NOMBRE AS PVNOMBRE " & _
                       "FROM Arma_7, zona_7, concesion_7, puntosventa_7 " & _
                       "WHERE arma_7.IDARMA <> 99 AND " & _
                       "arma_7.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "'" & _
                       " AND arma_7.IDUNICO='" & Replace(UserInfo.IdUnico, "'", "''") & "'" & _
                       " AND arma_7.EMPRESA=zona_7.EMPRESA" & _
                       " AND arma_7.IDUNICO=zona_7.IDUNICO" & _
                       " AND arma_7.IDARMA=zona_7.IDARMA" & _
                       " AND zona_7.EMPRESA=concesion_7.EMPRESA" & _
                       " AND zona_7.IDZONA=concesion_7.IDZONA" & _
                       " AND zona_7.IDUNICO=concesion_7.IDUNICO" & _
                       " AND concesion_7.IDUNICO=puntosventa_7.IDUNICO" & _
                       " AND concesion_7.EMPRESA=puntosventa_7.EMPRESA" & _
                       " AND concesion_7.IDZONA=puntosventa_7.IDZONA" & _
                       " AND concesion_7.IDCONCESION=puntosventa_7.IDCONCESION " & _
                       "ORDER BY arma_7.IDARMA,zona_7.IDZONA,concesion_7.IDCONCESION,puntosventa_7.IDPV"

        Dim myDs As New DataSet
        ' The rows are read back below from the table named Table, the name passed here.
        myDs = PELRAVEL_Base.WebDs.MyReader(sSQL, True, "YOUR_ACCESS_KEY", "Table", UserInfo.DataBase)

        '-----------------------------------------Niveles del Basket Zonas-----------------------------------------------
        Dim bSelec As Boolean = False
        '-----------------------------Arma----------------------------
        Dim submenu5_Arma As New DevExpress.XtraBars.BarSubItem
        ' Each _fieldValue keeps the name last seen at its level; a submenu is created only when
        ' the current row's name differs from it.
        Dim submenu5_Arma_fieldValue As String = ""
        '-----------------------------Zona----------------------------
        Dim submenu5_Zona As New DevExpress.XtraBars.BarSubItem
        Dim submenu5_Zona_fieldValue As String = ""
        '----------------------------Concesión-----------------------
        Dim submenu5_Concesion As New DevExpress.XtraBars.BarSubItem
        Dim submenu5_Concesion_fieldValue As String = ""

        ' Example: rows (A,Z1,C1,P1), (A,Z1,C1,P2), (A,Z1,C2,P3) and (A,Z2,C3,P4) give arma A.
        ' Under it, zona Z1 holds C1 with P1 and P2, plus C2 with P3, and zona Z2 holds C3 with
        ' P4. With no rows nothing is added and an empty menu still opens.
        For iPuntosVenta = 0 To myDs.Tables("Table").Rows.Count - 1
            '------------------------------------Basket Por Arma------------------------------------
            If submenu5_Arma_fieldValue <> myDs.Tables("Table").Rows(iPuntosVenta).Item("ANOMBRE") Then
                ' Clearing the lower levels makes a zona or concesión name that repeats under a
                ' new arma start fresh submenus instead of matching the previous arma's.
                submenu5_Zona_fieldValue = ""
                submenu5_Concesion_fieldValue = ""
                '------------------------------------Basket Por Zona------------------------------------
                If submenu5_Zona_fieldValue <> myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE") Then
                    '------------------------------------Basket Por Concesion------------------------------------
                    submenu5_Concesion_fieldValue = ""
                    ' New arma: an arma, a zona and a concesión submenu are all created for this
                    ' row, each nested in the one above it.
                    submenu5_Arma = Funciones.CargarSubMenuBasket(popupmenu5, myDs.Tables("Table").Rows(iPuntosVenta).Item("ANOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("ANOMBRE"), "ANOMBRE", bSelec)
                    submenu5_Arma_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("ANOMBRE")
                    submenu5_Zona = Funciones.CargarSubMenuBasket(submenu5_Arma, myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), "ZNOMBRE", bSelec)
                    submenu5_Zona_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE")
                    submenu5_Concesion = Funciones.CargarSubMenuBasket(submenu5_Zona, myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE"), "CNOMBRE", bSelec)
                    submenu5_Concesion_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE")
                Else
                    '------------------------------------Basket Por Concesion------------------------------------
                    If submenu5_Concesion_fieldValue <> myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE") Then
                        submenu5_Concesion = Funciones.CargarSubMenuBasket(submenu5_Zona, myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE"), "CNOMBRE", bSelec)
                        submenu5_Concesion_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE")
                    End If
                End If
            Else
                '------------------------------------Basket Por Zona------------------------------------
                If submenu5_Zona_fieldValue <> myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE") Then
                    ' Same arma, new zona: the zona and its first concesión are created under the
                    ' current arma submenu.
                    submenu5_Zona = Funciones.CargarSubMenuBasket(submenu5_Arma, myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), "ZNOMBRE", bSelec)
                    submenu5_Zona_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE")
                    '------------------------------------Basket Por Concesion------------------------------------
                    submenu5_Concesion = Funciones.CargarSubMenuBasket(submenu5_Zona, myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE"), "CNOMBRE", bSelec)
                    submenu5_Concesion_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE")
                Else
                    '------------------------------------Basket Por Concesion------------------------------------
                    If submenu5_Concesion_fieldValue <> myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE") Then
                        ' Same arma and zona: only a change of concesión name opens a new
                        ' concesión submenu; otherwise the row joins the current one.
                        submenu5_Concesion = Funciones.CargarSubMenuBasket(submenu5_Zona, myDs.Tables("Table").Rows(iPuntosVenta).Item("ZNOMBRE"), myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE"), "CNOMBRE", bSelec)
                        submenu5_Concesion_fieldValue = myDs.Tables("Table").Rows(iPuntosVenta).Item("CNOMBRE")
                    End If
                End If
            End If

            '------------------------------------Items del basket PV------------------------------------
            Dim item5 As New DevExpress.XtraBars.BarButtonItem
            ' Tag packs the four ids separated by ***. For example, arma 1, zona 3, concesión 12
            ' and PV 205 give 1***3***12***205, so the chosen point of sale carries its ids and
            ' not only its caption.
            item5.Tag = String.Format("{0}***{1}***{2}***{3}", myDs.Tables("Table").Rows(iPuntosVenta).Item("IDARMA"), myDs.Tables("Table").Rows(iPuntosVenta).Item("IDZONA"), myDs.Tables("Table").Rows(iPuntosVenta).Item("IDCONCESION"), myDs.Tables("Table").Rows(iPuntosVenta).Item("IDPV"))
            item5.Caption = myDs.Tables("Table").Rows(iPuntosVenta).Item("PVNOMBRE")
            item5.Name = "PV"
            ' Each point of sale becomes a button under whichever concesión submenu is current for
            ' this row.
            submenu5_Concesion.AddItem(item5)
        Next

        popupmenu5.ShowPopup(Windows.Forms.Cursor.Position)

    End Sub

End Class
End Namespace
