Imports DevExpress.XtraBars
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports PELRAVEL_Base.WebDs
Imports PELRAVEL_Base.Funciones
Imports PELRAVEL_Base
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.ViewInfo
Imports System.Drawing
Imports System.Collections.Generic

Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub RellenarConcesiones()
        ' Each entry in these lists has the form "id | name", and InStr is 1-based. For "03 |
        ' Norte", InStr returns 3, so Left takes 2 characters, "03". If the separator is missing,
        ' InStr returns 0, and Left with a length of -1 throws. The area-manager and zone lists
        ' must both have a selection here, because SelectedIndex -1 cannot index Items.
        Dim idArma As String = Microsoft.VisualBasic.Left(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        ' The name is the text after the separator. For "03 | Norte", Length 10 - InStr 3 - 2 = 5,
        ' so Right returns "Norte".
        Dim Arma As String = Microsoft.VisualBasic.Right(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Length - InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 2)
        Dim idZona As String = Microsoft.VisualBasic.Left(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
        Dim Zona As String = Microsoft.VisualBasic.Right(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Length - InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 2)
        ' The point-of-sale list depends on the concession chosen, so it is emptied together with
        ' the concession list that is rebuilt below.
        Dev_lstMantPV.Items.Clear()
        Dev_lstMantConcesiones.Items.Clear()

        Dim TamanoNivel As Integer = 0
        ' The aggregate returns one row holding the widest concession id for this company,
        ' network, area manager and zone. It returns NULL when no concession matches. idArma is
        ' placed unquoted and idZona quoted.
        Dim cadena As String = "SELECT max(len(IDCONCESION)) FROM concesion_redes_7 WHERE EMPRESA='" & UserInfo.Red & "' and IDARMA=" & idArma & " AND IDZONA='" & idZona & "' AND ID_RED=" & UserInfo.idRed & " "
        Dim Ds As New DataSet

        Ds = PELRAVEL_Base.WebDs.MyReader(cadena, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
        ' The loop leaves TamanoNivel at the last row's value. A NULL maximum, which arrives as an
        ' empty string, falls back to a width of 2. An empty result keeps 0.
        If Ds.Tables("Table").Rows.Count > 0 Then
            For r As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(r)(0).ToString <> "" Then
                    TamanoNivel = CInt(Ds.Tables("Table").Rows(r)(0).ToString)
                Else
                    TamanoNivel = 2
                End If
            Next
        End If
        Dim cadena0 As String = ""
        ' Builds a run of TamanoNivel zeros used as padding, for example 3 gives "000".
        For c As Integer = 0 To TamanoNivel - 1
            cadena0 += "0"
        Next

        ' RIGHT('000' + '7', 3) yields "007", so every id shows at the same width. Rows are still
        ' ordered by the stored IDCONCESION, not by the padded text.
        Dim cadena2 As String = "SELECT RIGHT('" & cadena0 & "'+cast(IDCONCESION AS varchar)," & TamanoNivel & "), NOMBRE" &
                                " FROM concesion_redes_7" &
                                " WHERE  IDARMA=" & idArma & " AND IDZONA='" & idZona & "' AND EMPRESA='" & UserInfo.Red & "' AND ID_RED=" & UserInfo.idRed &
                                " ORDER BY IDCONCESION"

        ' The first result's tables are dropped before the DataSet variable is reassigned to the
        ' second query's result.
        Ds.Tables.Clear()
        Ds = PELRAVEL_Base.WebDs.MyReader(cadena2, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        If Ds.Tables("Table").Rows.Count > 0 Then

            For r As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                ' Entries keep the "id | name" format, which the mouse-up handlers split on " | "
                ' to recover the concession id.
                Dev_lstMantConcesiones.Items.Add(Ds.Tables("Table").Rows(r)(0) & " | " & Ds.Tables("Table").Rows(r)(1))
            Next
        End If
        ' Clears the selected state of the first entry, so the list starts with no concession
        ' chosen.
        Dev_lstMantConcesiones.SetSelected(0, False)
        ' The concession group caption shows the selected zone's name; RellenarAreasManager later
        ' resets it to the level name.
        GCMantConcesiones.Text = If(Zona, "")
    End Sub

#Region "Rellenar Combos"

    ''' <summary>
    ''' Fills the region list using the same pad-to-widest-id method as the other lists. The width
    ''' is never below 2, and the padding is built in SQL with REPLICATE. It also empties the
    ''' province list and resets its caption, because provinces depend on the region chosen.
    ''' </summary>
    Private Sub RellenarRegiones()
        Dev_lstMantRegiones.Items.Clear()

        Dim TamanoNivel As Integer = 2
        Dim cadena As String = "SELECT max(len(IDREGION)) FROM region_redes_7 " +
                               "WHERE EMPRESA='" & UserInfo.Red & "' AND ID_RED=" & UserInfo.idRed & " "
        Dim Ds As New DataSet

        Ds = PELRAVEL_Base.WebDs.MyReader(cadena, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            For r As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                If Ds.Tables("Table").Rows(r)(0).ToString <> "" Then
                    ' A widest id of 1 digit is raised to 2, so ids 1 to 9 show as "01" to "09". A
                    ' NULL maximum also gives 2.
                    TamanoNivel = CInt(Ds.Tables("Table").Rows(r)(0).ToString)
                    If TamanoNivel = 1 Then
                        TamanoNivel = 2
                    End If
                Else
                    TamanoNivel = 2
                End If
            Next
        End If

        ' REPLICATE('0', n) makes the padding on the server; with n = 2 and IDREGION 5 the first
        ' column is "05".
        Dim cadena2 As String = "SELECT RIGHT(REPLICATE('0'," & TamanoNivel & ")+cast(IDREGION AS varchar)," & TamanoNivel & "),NOMBRE" &
                                " FROM region_redes_7 WHERE EMPRESA='" & UserInfo.Red & "' " &
                                " AND ID_RED=" & UserInfo.idRed & " ORDER BY IDREGION"

        Ds.Tables.Clear()
        Ds = PELRAVEL_Base.WebDs.MyReader(cadena2, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        If Ds.Tables("Table").Rows.Count > 0 Then
            For r As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                Dev_lstMantRegiones.Items.Add(Ds.Tables("Table").Rows(r)(0) & " | " & Ds.Tables("Table").Rows(r)(1))
            Next
        End If
        ' Clears the selected state of the first entry, so no region is chosen after a refill.
        Dev_lstMantRegiones.SetSelected(0, False)

        GCMantProvincias.Text = "Provincias"
        Dev_lstMantProvincias.Items.Clear()
    End Sub

#End Region


    ''' <summary>
    ''' Prints the grid of the active tab page. Cell merging is turned off while the document is
    ''' generated, so every row prints its own values. It is set back to True once the preview
    ''' closes.
    ''' </summary>
    Private Sub BarBtnImprimir_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnImprimir.ItemClick
        Dim selected As String = Dev_DockTab.SelectedTabPage.Name
        Select Case selected
            Case "Dev_Mantenimiento"
                gvMantenimiento.OptionsView.AllowCellMerge = False
                Dim printingSystem1 As New DevExpress.XtraPrinting.PrintingSystem

                ' The link wraps the grid control as its printable component. CreateDocument must
                ' run before the preview is shown.
                Dim printableComponentLink1 As New DevExpress.XtraPrinting.PrintableComponentLink(printingSystem1)
                printableComponentLink1.Component = grdMantenimiento

                printableComponentLink1.Margins.Left = 50
                printableComponentLink1.Margins.Right = 50
                printableComponentLink1.Margins.Top = 50
                printableComponentLink1.Margins.Bottom = 50

                printableComponentLink1.Landscape = True
                printableComponentLink1.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
                printableComponentLink1.EnablePageDialog = True
                printableComponentLink1.CreateDocument()

                ' The preview is modal, so the link and printing system are disposed only after
                ' the user closes it.
                printingSystem1.PreviewRibbonFormEx.ShowDialog(Me)
                printableComponentLink1.Dispose()
                printingSystem1.Dispose()
                gvMantenimiento.OptionsView.AllowCellMerge = True
            ' Same sequence as the maintenance tab, applied to the assignment grid and its view.
            Case "Dev_Asignacion"
                gvAsignacion.OptionsView.AllowCellMerge = False
                Dim printingSystem1 As New DevExpress.XtraPrinting.PrintingSystem

                Dim printableComponentLink1 As New DevExpress.XtraPrinting.PrintableComponentLink(printingSystem1)
                printableComponentLink1.Component = grdAsignacion

                printableComponentLink1.Margins.Left = 50
                printableComponentLink1.Margins.Right = 50
                printableComponentLink1.Margins.Top = 50
                printableComponentLink1.Margins.Bottom = 50

                printableComponentLink1.Landscape = True
                printableComponentLink1.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
                printableComponentLink1.EnablePageDialog = True
                printableComponentLink1.CreateDocument()
                printingSystem1.PreviewRibbonFormEx.ShowDialog(Me)
                printableComponentLink1.Dispose()
                printingSystem1.Dispose()
                gvAsignacion.OptionsView.AllowCellMerge = True
        End Select
    End Sub

    ''' <summary>
    ''' Adds a plain button to the popup. The Tag carries the id that BarManager1_ItemClick reads
    ''' back, and the Name selects which branch handles the click.
    ''' </summary>
    Private Sub CargarBotones(ByRef PopUp As PopupMenu, MyTag As String, MyCaption As String, MyName As String)
        Dim B As New BarButtonItem
        B.Tag = MyTag
        B.Caption = MyCaption
        B.Name = MyName
        PopUp.AddItem(B)
    End Sub

    ''' <summary>
    ''' Returns the new submenu so the caller can add buttons beneath it, as the network menu does
    ''' for each folder.
    ''' </summary>
    Private Function CargarSubMenu(ByRef PopUp As PopupMenu, MyTag As String, MyCaption As String, MyName As String) As BarSubItem
        Dim sbm As New BarSubItem
        sbm.Tag = MyTag
        sbm.Caption = MyCaption
        sbm.Name = MyName
        PopUp.AddItem(sbm)
        Return sbm
    End Function

    ''' <summary>
    ''' Single click handler for every item of BarManager1, dispatched on the item's Name. It
    ''' returns early when there is no link, the item has no Tag, or the item is a submenu, which is
    ''' detected by comparing its type name as text. Of the names listed, only "Down_Redes" leads to
    ''' work in the second Select.
    ''' </summary>
    Private Sub BarManager1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        If e.Link Is Nothing OrElse e.Link.Item.Tag Is Nothing OrElse e.Link.Item.ToString() = "DevExpress.XtraBars.BarSubItem" Then Return
        Dim boton As BarButtonItem = Nothing
        Dim Nivel As String = ""
        Dim Pulsado As String = ""
        Dim NombreNivel As String = e.Link.Item.Name
        Select Case NombreNivel
            Case "Zona"
            Case "Concesion"
                ' For concession buttons, the level comes from the Tag of the submenu that owns
                ' the clicked link, while the button's own Tag holds the parent value.
                boton = DirectCast(e.Link.Item, BarButtonItem)
                Nivel = CStr(DirectCast(e.Link.OwnerItem, BarSubItem).Tag)
                Dim parent_value As String = CStr(boton.Tag)
                Pulsado = "Asignacion"
            Case "Down_Redes"
                ' Network buttons are created with Name "Down_Redes" and Tag = ID_RED in
                ' BarMenuDownload_ItemClick, so Nivel is the chosen network id.
                boton = DirectCast(e.Link.Item, BarButtonItem)
                Nivel = CStr(boton.Tag)
                Pulsado = "Download"
            Case "Up_Redes"
                boton = DirectCast(e.Link.Item, BarButtonItem)
                Nivel = CStr(DirectCast(e.Link.OwnerItem, BarSubItem).Tag)
                Dim parent_value As String = CStr(boton.Tag)
                Pulsado = "Upload"
            Case Else
                Return
        End Select

        Select Case Pulsado
            ' Makes the chosen network current. The in-memory id is set first, then the user's row
            ' in Redes_Usuarios is replaced, then every list is rebuilt. This order matters
            ' because the fill methods read UserInfo.idRed.
            Case "Download"
                '--NOMBRE DE LA RED SELECCIONADA
                UserInfo.idRed = Nivel

                '--ACTUALIZACION BBDD
                Dim st As String = ""
                ' Delete and insert are sent as one batch, leaving the user with a single
                ' Redes_Usuarios row. CargarRedActual reads that row on the next load.
                st = "Delete Redes_Usuarios where ID_USER = '" & UserInfo.IdUnico & "' "
                st = st & "Insert into Redes_Usuarios (ID_USER, ID_RED) values ('" & UserInfo.IdUnico & "', " & Nivel & ") "
                If st.Length > 0 Then
                    PELRAVEL_Base.WebDs.MyReader(st, False, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                End If

                Dev_DockTab.Visible = True

                '--RELLENAR LOS COMBOS DE AREAS MANAGER, REGIONES
                RellenarAreasManager()
                ' Lists are filled from the top level down, and each fill empties the lists below
                ' it. Regions come after area managers, and the assignment provinces come last.
                RellenarRegiones()

                RellenarProvinciasAsignacion()

                ' The header shows the company in upper case followed by the caption of the
                ' clicked network button.
                lblNombreEmpresa.Text = (UserInfo.Red.ToUpper() + " - " + boton.Caption)
                App_Informacion.ActualizarDatosRed()
                App_Informacion.ActualizarDatosSegmentación()
                MostrarInfo("Simmix", "Red cargada corretamente.", Me)
                Dev_DockTab.SelectedTabPageIndex = 0
                ' Grids from the previous network are emptied, and the first tab is selected
                ' before any grid is rebuilt.
                LimpiarGrids()
            Case "Upload"
        End Select

    End Sub

    ''' <summary>
    ''' Stores the merge-cells choice in mostrarMezclados and rebuilds only the grid of the visible
    ''' tab. The other tab applies the flag when it is selected.
    ''' </summary>
    Private Sub RepositoryItemCheckEdit1_CheckStateChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEdit1.CheckStateChanged
        Cursor.Current = Cursors.WaitCursor
        mostrarMezclados = DirectCast(sender, CheckEdit).Checked
        Dim selected As String = Dev_DockTab.SelectedTabPage.Name
        Select Case selected
            Case "Dev_Mantenimiento"
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                ComprobarSeleccionAsignacion()
                RellenarGridAsignacion(False)
        End Select
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The network popup currently built, kept so the next build can release its items from
    ''' BarManager1.
    ''' </summary>
    Private menuRedes As PopupMenu

    ''' <summary>
    ''' Items, including buttons inside folder submenus, are gathered into a list first. Only then
    ''' are they removed from the manager and disposed, so the link collections are not altered
    ''' while being enumerated. Only one level of submenus is walked, which matches how the network
    ''' menu is built.
    ''' </summary>
    Private Sub LiberarMenuRedes()
        If menuRedes Is Nothing Then Return
        Dim items As New List(Of BarItem)
        For Each l As BarItemLink In menuRedes.ItemLinks
            Dim sb As BarSubItem = TryCast(l.Item, BarSubItem)
            If sb IsNot Nothing Then
                For Each l2 As BarItemLink In sb.ItemLinks
                    items.Add(l2.Item)
                Next
            End If
            items.Add(l.Item)
        Next
        For Each it As BarItem In items
            BarManager1.Items.Remove(it)
            it.Dispose()
        Next
        menuRedes.Dispose()
        menuRedes = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the network popup on every click. Administrators get every network of the company,
    ''' grouped into one submenu per CARPETA. Other users get a flat list of networks with VISIBLE =
    ''' 1.
    ''' </summary>
    Private Sub BarMenuDownload_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarMenuSeleccion.ItemClick
        LiberarMenuRedes()
        Dim popupMenu As New PopupMenu()
        menuRedes = popupMenu
        popupMenu.Manager = BarManager1
        popupMenu.MenuAppearance.MenuCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        popupMenu.ShowCaption = False

        Dim Cadena As String = ""
        If UserInfo.AdminRed = True Then
            ' Ordering by carpeta before nombre keeps each folder's rows together, which the
            ' grouping loop below relies on.
            Cadena = "Select * from Redes_7" &
                     " where EMPRESA = '" & UserInfo.Red & "'" &
                     " order by carpeta, nombre "
        Else
            Cadena = "Select * from Redes_7" &
                     " where EMPRESA = '" & UserInfo.Red & "' and VISIBLE = 1" &
                     " order by carpeta, nombre "
        End If

        Dim ds As New DataSet
        ds = PELRAVEL_Base.WebDs.MyReader(Cadena, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            If UserInfo.AdminRed = True Then
                Dim carpeta_tmp As String = ""
                Dim sbm As New DevExpress.XtraBars.BarSubItem
                popupMenu.ItemLinks.Clear()
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    '--Comprobamos si tenemos una carpeta nueva para crear un submenu
                    If carpeta_tmp <> ds.Tables("Table").Rows(i)("CARPETA") Then
                        sbm = CargarSubMenu(popupMenu, ds.Tables("Table").Rows(i)("CARPETA"), ds.Tables("Table").Rows(i)("CARPETA"), "Carpeta")
                        carpeta_tmp = ds.Tables("Table").Rows(i)("CARPETA")
                    End If
                    Dim B As New BarButtonItem
                    B.Tag = ds.Tables("Table").Rows(i)("ID_RED")
                    B.Caption = ds.Tables("Table").Rows(i)("NOMBRE")
                    ' The Name routes the click to the Download branch of BarManager1_ItemClick,
                    ' and the Tag carries the network id.
                    B.Name = "Down_Redes"
                    sbm.AddItem(B)
                Next
                popupMenu.ShowPopup(Cursor.Position)
            Else
                popupMenu.ItemLinks.Clear()
                For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    CargarBotones(popupMenu, ds.Tables("Table").Rows(i)("ID_RED"), ds.Tables("Table").Rows(i)("NOMBRE"), "Down_Redes")
                Next
                popupMenu.ShowPopup(Cursor.Position)
            End If
        Else
            ' With no rows, no menu is shown, and the popup just created stays in menuRedes empty.
            XtraMessageBox.Show("No hay redes disponibles", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' On a tab switch, the merge flag is applied to that tab's view and its grid is refilled. The
    ''' assignment tab first re-checks its selection, as the check-box handlers also do.
    ''' </summary>
    Private Sub Dev_DockTab_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles Dev_DockTab.SelectedPageChanged
        Dim selected As String = Dev_DockTab.SelectedTabPage.Name
        Select Case selected
            Case "Dev_Mantenimiento"
                gvMantenimiento.OptionsView.AllowCellMerge = mostrarMezclados
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                gvAsignacion.OptionsView.AllowCellMerge = mostrarMezclados
                ComprobarSeleccionAsignacion()
                RellenarGridAsignacion(False)
        End Select
    End Sub

    ''' <summary>
    ''' Stores whether id columns are shown in mostrarIds and refreshes the visible tab's grid the
    ''' same way as the merge toggle.
    ''' </summary>
    Private Sub chkMostrarIs_CheckStateChanged(sender As Object, e As EventArgs) Handles chkMostrarIs.CheckStateChanged
        Cursor.Current = Cursors.WaitCursor
        mostrarIds = DirectCast(sender, CheckEdit).Checked
        Dim selected As String = Dev_DockTab.SelectedTabPage.Name
        Select Case selected
            Case "Dev_Mantenimiento"
                RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                ComprobarSeleccionAsignacion()
                RellenarGridAsignacion(False)
        End Select
        Cursor.Current = Cursors.Default
    End Sub

#Region "Mantenimiento Routing"

    '--Mantenimiento a nivel Punto de Venta
    Private Sub Dev_lstMantPV_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMantPV.MouseUp
        ' Shows the network row for one point of sale. The ids of the selected area manager, zone
        ' and concession are also read, so those three lists must have a selection as well.
        If Dev_lstMantPV.SelectedIndex >= 0 Then
            Dim id_PuntoVenta As String = Microsoft.VisualBasic.Left(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 1)
            Dim PuntoVenta As String = Microsoft.VisualBasic.Right(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Length - InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 2)

            Dim idConcesion As String = Microsoft.VisualBasic.Left(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
            Dim idZona As String = Microsoft.VisualBasic.Left(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
            Dim idArma As String = Microsoft.VisualBasic.Left(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)

            ' Column aliases come from the configured level names, so grid headers match the
            ' captions of the list groups.
            Dim cadena As String = " SELECT DISTINCT ArMa.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
            cadena &= " zona.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
            cadena &= " concesion.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
            ' The postal code is padded to 5 digits when shorter: CPOST 8001 becomes "08001".
            cadena &= " PUNTOSVENTA.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            cadena &= " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,"
            ' Province names come from a per-user subquery. Single quotes in IdUser and PassUser
            ' are doubled so they stay inside their SQL literals.
            cadena &= " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & UserInfo.Product & "' and BbDd='" & UserInfo.DataBase & "') provincia"
            cadena &= " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            cadena &= " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            cadena &= " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            cadena &= " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            cadena &= " AND red.IDPROV = provincia.IDPROV "

            ' The filters narrow the joined rows to the current network and company, then to the
            ' single area manager, zone, concession and point-of-sale path selected.
            cadena &= " AND arma.ID_RED ='" & UserInfo.idRed & "' AND arma.EMPRESA ='" & UserInfo.Red & "'"
            cadena &= " AND ArMa.IDARMA=" & idArma & " "
            cadena &= " AND zona.IDZONA=" & idZona & " "
            cadena &= " AND concesion.IDCONCESION=" & idConcesion & " "
            cadena &= " AND puntosventa.IDPV=" & id_PuntoVenta & " "
            cadena &= " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

            ' The grid is filled at point-of-sale level, and its caption uses the point-of-sale
            ' name taken from the list entry.
            RellenarGrid(constPUNTOVENTA, cadena, PuntoVenta, "")

            ' Reloading regions also empties the province list and resets its caption.
            RellenarRegiones()
        End If
    End Sub


#End Region


End Class
