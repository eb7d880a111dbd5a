' Builds a cascading popup menu of the network hierarchy. When a leaf is clicked, it reassigns the
' postal codes selected on the map to that point of sale by rewriting red_7 rows, then redraws the
' layer that was last shown. The four Mostrar handlers collect IDs either from this control's list
' boxes or from frmRed5's maintenance lists, depending on crearMapaDesdeMantenimiento. Each one
' clears the map, asks _MapaManager to draw one level and stores that level's name in mapa. The
' item-click handler reads mapa to replay the matching Mostrar handler, so each stored string must
' equal a Select Case label there.
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base
Imports Instalador
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports ZENVORIO.SIMMIX_RED
Imports DevExpress.XtraMap
Imports DevExpress.XtraBars.Navigation
Partial Public Class frmMapaSeleccion
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Builds the assignment menu as three nested submenu levels with point-of-sale buttons as
    ''' leaves, and opens it at the mouse cursor. Clicks on those leaves arrive through
    ''' BarManager1_ItemClick, because the popup is attached to BarManager1.
    ''' </summary>
    Private Sub btnAsignar_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnAsignar.ElementClick
        Dim PopupMenu1 As New PopupMenu()
        With PopupMenu1
            .Manager = Me.BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
            .ShowCaption = True
        End With
        ' Joins the four hierarchy tables for the current network and unique ID, leaving out
        ' IDARMA 99. The ORDER BY keeps rows of the same group next to each other, which the
        ' name-change grouping in the loop below relies on.
        Dim strsql = "SELECT arma_7.IDARMA,arma_7.NOMBRE as ANOMBRE,zona_7.IDZONA,zona_7.NOMBRE AS ZNOMBRE,concesion_7.IDCONCESION,concesion_7.NOMBRE AS CNOMBRE,puntosventa_7.IDPV,puntosventa_7.NOMBRE AS PVNOMBRE FROM arma_7, zona_7, concesion_7, puntosventa_7 WHERE arma_7.IDARMA <> 99 " &
                                                  " AND arma_7.EMPRESA='" & TextoSql(UserInfo.Red) & "' AND arma_7.IDUNICO='" & TextoSql(UserInfo.IdUnico) & "' AND arma_7.EMPRESA=zona_7.EMPRESA AND arma_7.IDUNICO=zona_7.IDUNICO " &
                                                  " AND arma_7.IDARMA=zona_7.IDARMA AND zona_7.EMPRESA=concesion_7.EMPRESA AND zona_7.IDZONA=concesion_7.IDZONA AND zona_7.IDUNICO=concesion_7.IDUNICO " &
                                                  " AND concesion_7.IDUNICO=puntosventa_7.IDUNICO AND concesion_7.EMPRESA=puntosventa_7.EMPRESA AND concesion_7.IDZONA=puntosventa_7.IDZONA AND concesion_7.IDCONCESION=puntosventa_7.IDCONCESION" &
                                                  " ORDER BY arma_7.IDARMA,zona_7.IDZONA,concesion_7.IDCONCESION,puntosventa_7.IDPV"


        Dim Ds As DataSet = New DataSet
        Ds = WebDs.MyReader(strsql, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)

        ' primerNivel is never changed here, so every CargarSubMenuBasket call gets False.
        Dim primerNivel As Boolean = False
        Dim BarSubItem_nivel1 As New BarSubItem()
        ' Nivel1..Nivel3 hold the names of the groups currently open, and BarSubItem_nivel1..3
        ' hold the submenus those names belong to.
        Dim Nivel1 As String = ""
        Dim BarSubItem_nivel2 As New BarSubItem()
        Dim Nivel2 = ""

        Dim BarSubItem_nivel3 As New BarSubItem()
        Dim Nivel3 As String = ""

        ' Rows are grouped by comparing names, not IDs. A row whose names match the previous row's
        ' names adds its button to the same level-3 submenu. A change at one level creates a new
        ' submenu at that level and at every level below it.
        For ind As Integer = 0 To Ds.Tables("Table").Rows.Count - 1


            ' New first level: the lower-level names are blanked so the zone and concession
            ' submenus are rebuilt under the new first-level entry.
            If Nivel1 <> Ds.Tables("Table").Rows(ind).Item("ANOMBRE") Then
                Nivel2 = ""
                Nivel3 = ""
                If Nivel2 <> Ds.Tables("Table").Rows(ind).Item("ZNOMBRE") Then
                    Nivel3 = ""
                    BarSubItem_nivel1 = SIMMIX_RED.Funciones.CargarSubMenuBasket(PopupMenu1, Ds.Tables("Table").Rows(ind).Item("ANOMBRE"), Ds.Tables("Table").Rows(ind).Item("ANOMBRE"), "ANOMBRE", primerNivel)
                    Nivel1 = Ds.Tables("Table").Rows(ind).Item("ANOMBRE")
                    BarSubItem_nivel2 = SIMMIX_RED.Funciones.CargarSubMenuBasket(BarSubItem_nivel1, Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), "ZNOMBRE", primerNivel)
                    Nivel2 = Ds.Tables("Table").Rows(ind).Item("ZNOMBRE")
                    ' Each CargarSubMenuBasket result becomes the parent passed to the next call,
                    ' which is how the three levels nest.
                    BarSubItem_nivel3 = SIMMIX_RED.Funciones.CargarSubMenuBasket(BarSubItem_nivel2, Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), Ds.Tables("Table").Rows(ind).Item("CNOMBRE"), "CNOMBRE", primerNivel)
                    Nivel3 = Ds.Tables("Table").Rows(ind).Item("CNOMBRE")
                Else
                    If Nivel3 <> Ds.Tables("Table").Rows(ind).Item("CNOMBRE") Then
                        BarSubItem_nivel3 = SIMMIX_RED.Funciones.CargarSubMenuBasket(BarSubItem_nivel2, Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), Ds.Tables("Table").Rows(ind).Item("CNOMBRE"), "CNOMBRE", primerNivel)
                        Nivel3 = Ds.Tables("Table").Rows(ind).Item("CNOMBRE")

                    End If
                End If
            Else
                ' Same first level, new zone: a new zone submenu and a new concession submenu are
                ' created under the existing first-level entry.
                If Nivel2 <> Ds.Tables("Table").Rows(ind).Item("ZNOMBRE") Then
                    BarSubItem_nivel2 = SIMMIX_RED.Funciones.CargarSubMenuBasket(BarSubItem_nivel1, Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), "ZNOMBRE", primerNivel)
                    Nivel2 = Ds.Tables("Table").Rows(ind).Item("ZNOMBRE")
                    BarSubItem_nivel3 = SIMMIX_RED.Funciones.CargarSubMenuBasket(BarSubItem_nivel2, Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), Ds.Tables("Table").Rows(ind).Item("CNOMBRE"), "CNOMBRE", primerNivel)
                    Nivel3 = Ds.Tables("Table").Rows(ind).Item("CNOMBRE")
                Else
                    ' Same first level and zone: only a changed concession name opens a new
                    ' level-3 submenu.
                    If Nivel3 <> Ds.Tables("Table").Rows(ind).Item("CNOMBRE") Then
                        BarSubItem_nivel3 = SIMMIX_RED.Funciones.CargarSubMenuBasket(BarSubItem_nivel2, Ds.Tables("Table").Rows(ind).Item("ZNOMBRE"), Ds.Tables("Table").Rows(ind).Item("CNOMBRE"), "CNOMBRE", primerNivel)
                        Nivel3 = Ds.Tables("Table").Rows(ind).Item("CNOMBRE")

                    End If
                End If
            End If
            ' Every row yields exactly one button, placed under the current level-3 submenu.
            Dim newPv As New BarButtonItem()
            ' Tag packs the four IDs separated by "***", for example "3***12***5***40".
            ' RecogerIdsAsign reads this back when the button is clicked.
            newPv.Tag = String.Format("{0}***{1}***{2}***{3}", Ds.Tables("Table").Rows(ind).Item("IDARMA"), Ds.Tables("Table").Rows(ind).Item("IDZONA"), Ds.Tables("Table").Rows(ind).Item("IDCONCESION"), Ds.Tables("Table").Rows(ind).Item("IDPV"))
            newPv.Caption = Ds.Tables("Table").Rows(ind).Item("PVNOMBRE")
            newPv.Name = "PV"
            BarSubItem_nivel3.AddItem(newPv)
        Next
        PopupMenu1.ShowPopup(Cursor.Position)
    End Sub
    ''' <summary>
    ''' Handles every item click on BarManager1, but only acts on tagged items that are not
    ''' submenus, that is, the point-of-sale buttons built above.
    ''' </summary>
    Private Sub BarManager1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        Dim cadena As String = ""
        ' The selected postal codes come from the first control in PanelDatos, which is expected
        ' to be a UC_InforConc.
        If PanelDatos.Controls.Count = 0 Then Exit Sub
        Dim Datos As UC_InforConc = TryCast(PanelDatos.Controls(0), UC_InforConc)
        Dim lista As List(Of String) = Datos.getListaCps
        If lista.Count = 0 Then
            XtraMessageBox.Show("No hay Cps seleccionados en el mapa", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If e.Link IsNot Nothing AndAlso e.Link.Item.Tag IsNot Nothing Then
            ' Submenu clicks are ignored here, because only leaf buttons carry the ID tag.
            If e.Link.Item.ToString <> "DevExpress.XtraBars.BarSubItem" Then
                Dim myBarSubItem As BarButtonItem = Nothing
                Try
                    ' A failed cast ends the handler without doing anything.
                    myBarSubItem = DirectCast(e.Link.Item, BarButtonItem)
                Catch ex As Exception
                    Exit Sub

                End Try
                Dim IdsAsig As New SIMMIX_RED.Funciones.IdsAsignClass

                ' Splits the "***" tag into IdNivel1..IdNivel4, which are written into the insert
                ' below.
                IdsAsig = SIMMIX_RED.Funciones.RecogerIdsAsign(myBarSubItem.Tag.ToString)
                For Each cp As String In lista
                    Dim codigoPostal As Long
                    ' NumberStyles.None accepts digits only, with no sign, spaces or separators.
                    ' Any other entry is skipped, so only the re-formatted digits reach the SQL
                    ' text.
                    If Not Long.TryParse(cp, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, codigoPostal) Then Continue For
                    Dim cpSql As String = codigoPostal.ToString(Globalization.CultureInfo.InvariantCulture)
                    ' Each postal code is sent as its own batch. The batch deletes the code's
                    ' current row and inserts the new one inside one transaction, so a code is
                    ' never left with both rows or with neither.
                    cadena = " BEGIN TRANSACTION "
                    cadena += " DELETE FROM red_7 WHERE IDUNICO='" & TextoSql(UserInfo.IdUnico) & "' AND EMPRESA='" & TextoSql(UserInfo.Red) & "' And CPOST = " + cpSql

                    ' The inserted row is built from territorio_7 for that postal code. The values
                    ' go in this order: unique ID, network, IdNivel2, IdNivel3, IDPROV, NMUNI,
                    ' CPOST, IdNivel4, the constant 100, and IdNivel1.
                    cadena += " INSERT INTO red_7 select '" & TextoSql(UserInfo.IdUnico) & "','" & TextoSql(UserInfo.Red) & "'," & IdsAsig.IdNivel2 & "," & IdsAsig.IdNivel3 & ",IDPROV,NMUNI,CPOST," & IdsAsig.IdNivel4 & ",100," & IdsAsig.IdNivel1 & " from administracionOnline.dbo.territorio_7 where CPOST=" + cpSql
                    cadena = cadena + " COMMIT TRANSACTION "
                    WebDs.MyReader(cadena, False, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
                Next


                ' Runs once after all postal codes have been written, not once per code.
                frmRed5.GrabarGeometria(UserInfo)

                If PanelDatos.Controls.Count = 0 Then Exit Sub
                ' The flag stays True while the template is reset and the map selections are
                ' cleared. It is set back to False after the data dock is hidden.
                deseleccionarTodosLosItemsDelMapa = True
                If Datos IsNot Nothing Then

                    Datos.inicializaPlantilla()
                    Dim VectorItemsLayer As VectorItemsLayer = Nothing
                    For Each layer In MapCtrl.Layers
                        VectorItemsLayer = TryCast(layer, VectorItemsLayer)
                        If VectorItemsLayer IsNot Nothing Then
                            ' Clears the selection on every vector layer, so the postal codes just
                            ' assigned are no longer marked as selected.
                            VectorItemsLayer.SelectedItems.Clear()
                        End If
                    Next
                End If
                DockDatos.Visible = False
                deseleccionarTodosLosItemsDelMapa = False
                ' Redraws the same level that was on screen before, chosen by the value the last
                ' Mostrar handler stored in mapa. Any other value leaves the map unchanged.
                Select Case mapa
                    Case "PV"
                        btnMostrarPv_Click(Nothing, Nothing)
                    Case "CONCESION"
                        btnMostrarCon_Click(Nothing, Nothing)
                    Case "ZONA"
                        btnMostrarZonas_Click(Nothing, Nothing)
                    Case "AREA MANAGER"
                        btnMostrarAreaManagers_Click(Nothing, Nothing)
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, for example "O'Neil"
    ''' becomes "O''Neil". A Nothing value becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function TextoSql(valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function
    ''' <summary>
    ''' Reads the selected entries, each formatted as "ID | text", and takes the part before the
    ''' first " | ". IDs are appended to whatever strId already holds, separated by commas, and then
    ''' the trailing comma is removed. Every entry must contain " | ", otherwise Substring gets a
    ''' negative length and throws.
    ''' </summary>
    Private Sub GetList(lst As ListBoxControl, ByRef strId As String, ByRef lstId As List(Of String))
        For I As Integer = 0 To lst.SelectedItems.Count - 1
            ' InStr is 1-based. For "12 | Norte" it returns 3, so Substring(0, 2) gives "12".
            strId &= lst.SelectedItems(I).ToString.Substring(0, InStr(lst.SelectedItems(I).ToString, " | ") - 1) & ","
            lstId.Add(lst.SelectedItems(I).ToString.Substring(0, InStr(lst.SelectedItems(I).ToString, " | ") - 1))
        Next

        If strId.Length > 0 Then strId = strId.Substring(0, strId.Length - 1)
    End Sub
    ''' <summary>
    ''' Works like GetList when something is selected. With no selection it takes the IDs of all
    ''' entries, but puts them only into strId, so lstId stays empty in that case.
    ''' </summary>
    Private Sub GetListAll(lst As ListBoxControl, ByRef strId As String, ByRef lstId As List(Of String))
        If lst.SelectedItems.Count > 0 Then
            For I As Integer = 0 To lst.SelectedItems.Count - 1
                strId &= lst.SelectedItems(I).ToString.Substring(0, InStr(lst.SelectedItems(I).ToString, " | ") - 1) & ","
                lstId.Add(lst.SelectedItems(I).ToString.Substring(0, InStr(lst.SelectedItems(I).ToString, " | ") - 1))
            Next
        Else
            For I As Integer = 0 To lst.Items.Count - 1
                strId &= lst.Items(I).ToString.Substring(0, InStr(lst.Items(I).ToString, " | ") - 1) & ","
            Next
        End If

        If strId.Length > 0 Then strId = strId.Substring(0, strId.Length - 1)
    End Sub
    Private Sub btnMostrarAreaManagers_Click(sender As Object, e As EventArgs) Handles btnMostrarAreaManagers.Click
        Try
            ' The area manager check applies only to this control's own list. In maintenance mode
            ' the IDs come from frmRed5 instead.
            If Not crearMapaDesdeMantenimiento AndAlso Me.lstAM.SelectedItems.Count = 0 Then
                XtraMessageBox.Show(String.Concat("Debe seleccionar algun ", UserInfo.nivelesRed.Nivel1, " de la red"), "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim strAM As String = ""
            Dim lstAM As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantAM, strAM, lstAM)
            Else
                GetList(Me.lstAM, strAM, lstAM)
            End If

            Me.MapCtrl.Visible = True

            ' Existing layers are removed before drawing, so only one level is on the map at a
            ' time.
            _MapaManager.QuitarMapas(Me.MapCtrl)

            Dim requestAreamanager As New MapaAreaManagerRequest With {
                .BBDD = UserInfo.DataBase,
                .IDUNICO = UserInfo.IdUnico,
                .AreasManager = lstAM
            }

            _MapaManager.MostrarMapaAreasManager(Me.MapCtrl, "AREA MANAGER", requestAreamanager, System.Drawing.Color.Olive, Nothing, Nothing)

            ' The postal code layer is added after the area layer.
            MostrarCapaCps()
            OcultarGrupo(GCred)
            Cursor.Current = Cursors.Default
            ' This value must match a Select Case label in BarManager1_ItemClick so that layer is
            ' redrawn after an assignment.
            Me.mapa = "AREA MANAGER"
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnMostrarZonas_Click(sender As Object, e As EventArgs) Handles btnMostrarZonas.Click
        Try
            If Not crearMapaDesdeMantenimiento AndAlso Me.lstAM.SelectedItems.Count = 0 Then
                XtraMessageBox.Show(String.Concat("Debe seleccionar algun ", UserInfo.nivelesRed.Nivel1, " de la red"), "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim strAM As String = ""
            Dim lstAM As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantAM, strAM, lstAM)
            Else
                GetList(Me.lstAM, strAM, lstAM)
            End If

            Dim strZona As String = ""
            Dim lstZona As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantZonas, strZona, lstZona)
            Else
                ' If no zone is selected, the zone list handed to the request is empty, as
                ' described for GetListAll.
                GetListAll(Me.lstZonas, strZona, lstZona)
            End If

            Me.MapCtrl.Visible = True

            _MapaManager.QuitarMapas(Me.MapCtrl)

            Dim requestZona As New MapaZonaRequest With {
                .BBDD = UserInfo.DataBase,
                .IDUNICO = UserInfo.IdUnico,
                .AreasManager = lstAM,
                .Zonas = lstZona
            }

            _MapaManager.MostrarMapaZonas(Me.MapCtrl, "ZONA", requestZona, System.Drawing.Color.Orange, Nothing, Nothing)
            MostrarCapaCps()
            OcultarGrupo(GCred)


            Cursor.Current = Cursors.Default
            ' Stored so BarManager1_ItemClick can redraw the zone layer after an assignment.
            Me.mapa = "ZONA"

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the push-pin dock between hidden and visible. The wait cursor is always restored in
    ''' the Finally block.
    ''' </summary>
    Private Sub TileNavPin_ElementClick(sender As Object, e As NavElementEventArgs) Handles TileNavPin.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor
            If DockPushPin.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                DockPushPin.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            Else
                DockPushPin.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al mostrar el panel", "SIMMIX Maps")
        Finally
            Cursor.Current = Cursors.Default
        End Try


    End Sub
    Private Sub btnMostrarCon_Click(sender As Object, e As EventArgs) Handles btnMostrarCon.Click
        Try
            If Not crearMapaDesdeMantenimiento AndAlso Me.lstAM.SelectedItems.Count = 0 Then
                XtraMessageBox.Show(String.Concat("Debe seleccionar algun ", UserInfo.nivelesRed.Nivel1, " de la red"), "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim strAM As String = ""
            Dim lstAM As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantAM, strAM, lstAM)
            Else
                GetList(Me.lstAM, strAM, lstAM)
            End If

            Dim strZona As String = ""
            Dim lstZona As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantZonas, strZona, lstZona)
            Else
                GetListAll(Me.lstZonas, strZona, lstZona)
            End If

            Dim strConcesion As String = ""
            Dim lstConcesion As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantConcesiones, strConcesion, lstConcesion)
            Else
                ' The concession filter follows the same rule as zones: in normal mode with no
                ' selection, the list is empty.
                GetListAll(Me.lstConces, strConcesion, lstConcesion)
            End If

            Me.MapCtrl.Visible = True

            _MapaManager.QuitarMapas(Me.MapCtrl)

            Dim requestCon As New MapaConcesionRequest With {
                .BBDD = UserInfo.DataBase,
                .IDUNICO = UserInfo.IdUnico,
                .AreasManager = lstAM,
                .Zonas = lstZona,
                .Concesiones = lstConcesion
            }

            _MapaManager.MostrarMapaConcesiones(Me.MapCtrl, "CONCESION", requestCon, System.Drawing.Color.BlueViolet, Nothing, Nothing)
            MostrarCapaCps()

            OcultarGrupo(GCred)
            Cursor.Current = Cursors.Default
            ' Stored so BarManager1_ItemClick can redraw the concession layer after an assignment.
            Me.mapa = "CONCESION"
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnMostrarPv_Click(sender As Object, e As EventArgs) Handles btnMostrarPv.Click
        Try
            If Not crearMapaDesdeMantenimiento AndAlso Me.lstAM.SelectedItems.Count = 0 Then
                XtraMessageBox.Show(String.Concat("Debe seleccionar algun ", UserInfo.nivelesRed.Nivel1, " de la red"), "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If

            Dim strAM As String = ""
            Dim lstAM As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantAM, strAM, lstAM)
            Else
                GetList(Me.lstAM, strAM, lstAM)
            End If

            Dim strZona As String = ""
            Dim lstZona As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantZonas, strZona, lstZona)
            Else
                GetListAll(Me.lstZonas, strZona, lstZona)
            End If

            Dim strConcesion As String = ""
            Dim lstConcesion As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantConcesiones, strConcesion, lstConcesion)
            Else
                GetListAll(Me.lstConces, strConcesion, lstConcesion)
            End If
            Dim strPV As String = ""
            Dim lstPV As New List(Of String)
            If crearMapaDesdeMantenimiento Then
                GetList(frmRed5.Dev_lstMantPV, strPV, lstPV)
            Else
                ' The point-of-sale filter follows the same rule: in normal mode with no
                ' selection, the list is empty.
                GetListAll(Me.lstPv, strPV, lstPV)
            End If

            Me.MapCtrl.Visible = True

            _MapaManager.QuitarMapas(Me.MapCtrl)

            Dim requestPv As New MapaPuntosDeVentaRequest With {
                .BBDD = UserInfo.DataBase,
                .IDUNICO = UserInfo.IdUnico,
                .AreasManager = lstAM,
                .Zonas = lstZona,
                .Concesiones = lstConcesion,
                .PuntosDeVenta = lstPV
            }

            _MapaManager.MostrarMapaPuntosDeVenta(Me.MapCtrl, "PV", requestPv, System.Drawing.Color.DarkGreen, Nothing, Nothing)
            MostrarCapaCps()

            OcultarGrupo(GCred)
            Cursor.Current = Cursors.Default
            ' Stored so BarManager1_ItemClick can redraw the point-of-sale layer after an
            ' assignment.
            Me.mapa = "PV"
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        OcultarGrupo(GCred)
        Me.MapCtrl.Visible = True
    End Sub
    Private Sub lstAM_MouseUp(sender As Object, e As MouseEventArgs) Handles lstAM.MouseUp
        ' MouseUp also fires on empty space, so zones are reloaded only when an item is actually
        ' selected.
        If Me.lstAM.SelectedIndex >= 0 Then
            RellenarZonas()
        End If
    End Sub
    ''' <summary>
    ''' When Generar is False, this flips the indicator tile and shows or hides the labels to match
    ''' the new state. When Generar is True, the tile stays as it is and the labels are only brought
    ''' back in line with its current checked state.
    ''' </summary>
    Private Sub ComprobarIndicadores(ByVal Generar As Boolean)
        If Generar = False Then
            If Not Me.btnIndicador.Tile.Checked Then
                Me.btnIndicador.Tile.Checked = True
                _MapaManager.MostrarLabels("", VisibilityMode.Auto)
            Else
                Me.btnIndicador.Tile.Checked = False
                _MapaManager.OcultarLabels("")
            End If
        Else
            If Not Me.btnIndicador.Tile.Checked Then
                _MapaManager.OcultarLabels("")
            Else
                _MapaManager.MostrarLabels("", VisibilityMode.Auto)
            End If
        End If
    End Sub
End Class
