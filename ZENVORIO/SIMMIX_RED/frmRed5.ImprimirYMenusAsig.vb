Imports ZENVORIO.SIMMIX_RED
Imports PELRAVEL_Base
Imports Microsoft.Office.Interop
Imports Cynevia.PELRAVEL.Labo

Imports ExcelDataReader

Imports DevExpress.XtraGrid.Columns
Imports System.ComponentModel
Imports DevExpress.Spreadsheet
Imports Spire.Xls
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraBars
Imports System.Runtime.Remoting.Channels
Imports DevExpress.XtraBars.Links
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.ExportStrategy
Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Prints the grid on the selected dock tab. Merged cells are switched off, a landscape A4
    ''' document with margins of 50 is built from the grid and shown in a modal ribbon preview, and
    ''' merging is switched back on once the preview closes. A tab other than the two named cases
    ''' does nothing.
    ''' </summary>
    Private Sub BarBtnImprimir_ItemClick(sender As Object, e As Navigation.NavElementEventArgs) Handles navImprimir.ElementClick

        Dim Tabpage As String = Dev_DockTab.SelectedTabPage.Name

        Select Case Tabpage

            Case "Dev_Mantenimiento"

                ' Merging is off before CreateDocument, so the printed document is laid out from
                ' unmerged cells. The setting is restored only after the preview is closed.
                gvMantenimiento.OptionsView.AllowCellMerge = False

                Dim printingSys As PrintingSystem = New PrintingSystem()
                Dim componentLink As PrintableComponentLink = New PrintableComponentLink(printingSys)

                componentLink.Component = grdMantenimiento
                componentLink.Margins.Left = 50
                componentLink.Margins.Right = 50
                componentLink.Margins.Top = 50
                componentLink.Margins.Bottom = 50

                componentLink.Landscape = True
                componentLink.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
                componentLink.EnablePageDialog = True
                ' CreateDocument has to run after Component, margins, orientation and paper kind
                ' are set, because the pages are laid out from those values at this point.
                componentLink.CreateDocument()

                ' ShowDialog blocks until the user closes the preview. The disposals and the merge
                ' restore below therefore run only after the user is done with it.
                printingSys.PreviewRibbonFormEx.ShowDialog(Me)
                printingSys.PreviewRibbonFormEx.Dispose()
                componentLink.Dispose()
                printingSys.Dispose()


                'reestablecemos para que funcione bien en general
                gvMantenimiento.OptionsView.AllowCellMerge = True

            Case "Dev_Asignacion"
                ' Same sequence as the maintenance tab, applied to the assignment grid and its
                ' view.
                gvAsignacion.OptionsView.AllowCellMerge = False

                Dim printingSys As PrintingSystem = New PrintingSystem()
                Dim componentLink As PrintableComponentLink = New PrintableComponentLink(printingSys)

                componentLink.Component = grdAsignacion
                componentLink.Margins.Left = 50
                componentLink.Margins.Right = 50
                componentLink.Margins.Top = 50
                componentLink.Margins.Bottom = 50

                componentLink.Landscape = True
                componentLink.PaperKind = DevExpress.Drawing.Printing.DXPaperKind.A4
                componentLink.EnablePageDialog = True
                componentLink.CreateDocument()

                printingSys.PreviewRibbonFormEx.ShowDialog(Me)
                printingSys.PreviewRibbonFormEx.Dispose()
                componentLink.Dispose()
                printingSys.Dispose()


                'reestablecemos para que funcione bien en general
                gvAsignacion.OptionsView.AllowCellMerge = True
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the zone list, fills the grid with every point of sale under the selected area
    ''' managers, then refreshes the regions. Unlike the other lists, any mouse button does this,
    ''' because there is no right-button branch here.
    ''' </summary>
    Private Sub Dev_lstMantAR_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMantAM.MouseUp

        ' A SelectedIndex of -1 means nothing is selected, and then nothing is reloaded.
        If Dev_lstMantAM.SelectedIndex >= 0 Then
            Dim altura As Int64 = Me.Height
            Dim ColList As String = ""
            'coger los elementos de la listbox

            Dim listaValor As New List(Of String)
            ' ColList is then placed inside IN (...), so GetList must leave it as a non-empty,
            ' comma-separated list of ids that SQL Server can read. The listaValor list is passed
            ' along but not read again in this method.
            GetList(Dev_lstMantAM, ColList, listaValor)


            ' The zone list is refreshed before the grid is reloaded, and the regions only after
            ' the grid.
            RellenarZonas()
            'nos traemos los datos de las  zonas seleccionadas de los area sleccionados


            Dim Consulta As String = " SELECT DISTINCT arma_7.IDARMA as [" + UserInfo.nivelesRed.Nivel1_Id + "]," +
                                    "ArMa_7.NOMBRE AS [" + UserInfo.nivelesRed.Nivel1 + "]," +
                                    " zona_7.IDZONA as [" + UserInfo.nivelesRed.Nivel2_Id + "],zona_7.NOMBRE AS [" + UserInfo.nivelesRed.Nivel2 + "]," +
                                    " concesion_7.IDCONCESION as [" + UserInfo.nivelesRed.Nivel3_Id + "],concesion_7.CODCONCESION as [" + UserInfo.nivelesRed.Nivel3_Cod + "],concesion_7.NOMBRE  AS [" + UserInfo.nivelesRed.Nivel3 + "]," +
                                    " puntosventa_7.IDPV as [" + UserInfo.nivelesRed.Nivel4_Id + "],puntosventa_7.CODPV as [" + UserInfo.nivelesRed.Nivel4_Cod + "],puntosventa_7.NOMBRE  AS [" + UserInfo.nivelesRed.Nivel4 + "],"

            ' The level columns above take their headers from UserInfo.nivelesRed, so only this
            ' list's grid shows the configured level names; the other lists use fixed aliases such
            ' as ZONA. The CP expression pads with one zero: CPOST 8001 gives '08001', and 28001
            ' gives '028001', cut by RIGHT to '28001'.
            Consulta = Consulta + " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
            ' The alias is bracketed because parentheses and % are not allowed in a plain column
            ' alias.
            Consulta = Consulta + " ,red_7.SPLIT as [SPLIT(%)] "
            ' The chain runs area manager, zone, concession, red_7, point of sale, and every join
            ' also matches EMPRESA and IDUNICO, so rows from another company or IDUNICO never pair
            ' up. Inner joins drop any level without children: a zone with no concessions yields
            ' no row. Quotes in IdUser and PassUser are doubled to stay inside their literals; the
            ' other UserInfo values are concatenated unchanged.
            Consulta = Consulta +
                " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO " +
                " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA  AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN red_7 ON  concesion_7.IDARMA = red_7.IDARMA " &
                " AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "' " &
                " AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA " &
                " AND  puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION " &
                " AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "') " &
                " INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV" &
                " WHERE  arma_7.IDARMA in (" & ColList & ") " &
                " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and  PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'" &
                " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"

            ' These appends extend the ORDER BY that ends the string above, so anything added
            ' after it lands in the sort list. With SELECT DISTINCT, SQL Server requires each sort
            ' expression to appear in the select list. That is why the CP expression is repeated
            ' exactly as selected.
            Consulta = Consulta & ",puntosventa_7.NOMBRE"
            Consulta = Consulta & ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
            ' The grid is loaded with the constant for this list, constAM. The regions are
            ' refreshed after it.
            RellenarGrid(constAM, Consulta)

            RellenarRegiones()
        End If
    End Sub

    ''' <summary>
    ''' A right click on a selected zone opens the area manager menu and stops. Any other button
    ''' reloads the concession list and fills the grid with the points of sale under the selected
    ''' area managers and zones.
    ''' </summary>
    Private Sub Dev_lstMantZonas_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMantZonas.MouseUp

        If e.Button = MouseButtons.Right Then
            If Dev_lstMantZonas.SelectedIndex >= 0 Then
                MenuAsigAreaManager()
            End If

            ' Without this exit, a right click would also reload the lists and the grid.
            Exit Sub
        End If


        If Dev_lstMantZonas.SelectedIndex >= 0 Then
            'cargamos el grid
            Dim altura As Int64 = Me.Height


            'coger los elementos de la listbox
            Dim ColListZona As String = ""
            Dim ColListAM As String = ""

            Dim listaValor As New List(Of String)
            ' The area manager selection is read as well. A zone only stays in the grid if its
            ' area manager is also selected: zone 5 of area manager 2 is dropped when only area
            ' manager 3 is picked. The same listaValor goes to every GetList call.
            GetList(Dev_lstMantAM, ColListAM, listaValor)
            GetList(Dev_lstMantZonas, ColListZona, listaValor)

            ' The concession list is refilled before the grid. From here on the headers are fixed
            ' aliases such as [Ar.Manager] and ZONA, not the configured level names.
            RellenarConcesiones()

            'nos traemos los datos de las concesiones seleccionadas de las zonas seleccionadas
            Dim Consulta As String = "SELECT DISTINCT arma_7.IDARMA,ArMa_7.NOMBRE AS [Ar.Manager],zona_7.IDZONA,zona_7.NOMBRE AS ZONA, concesion_7.IDCONCESION,concesion_7.CODCONCESION,concesion_7.NOMBRE AS CONCESION, "

            ' The point of sale columns come straight after the concession columns, in the same
            ' order as in the area manager query.
            Consulta = Consulta & " puntosventa_7.IDPV,puntosventa_7.CODPV,puntosventa_7.NOMBRE as PUNTOVENTA,"

            Consulta = Consulta & " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
            Consulta = Consulta & " ,red_7.SPLIT as [SPLIT(%)] "
            ' Same joins as the area manager query. The WHERE adds zona_7.IDZONA IN (...), and
            ' that list has the same non-empty, comma-separated form as the area manager one.
            Consulta = Consulta & " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO " &
                " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA  AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA " &
                " AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "' " &
                " AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA " &
                " AND  puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION " &
                " AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "') " &
                " INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV" &
                " WHERE  arma_7.IDARMA in (" & ColListAM & ") " &
                " AND zona_7.IDZONA in (" & ColListZona & ") " &
                " AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and  PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'" &
                " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"

            ' This also extends the ORDER BY, so these appends have to stay last in the string.
            Consulta = Consulta & ",puntosventa_7.NOMBRE"
            Consulta = Consulta & ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
            ' The grid is loaded with the zone-level constant, and the regions are refreshed after
            ' it.
            RellenarGrid(constZONA, Consulta)

            RellenarRegiones()
        End If
    End Sub
    ''' <summary>
    ''' A right click on a selected concession opens the zone menu, grouped by area manager. Any
    ''' other button may refill the point of sale list, then fills the grid for the selected area
    ''' managers, zones and concessions.
    ''' </summary>
    Private Sub Dev_lstMantConcesiones_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMantConcesiones.MouseUp

        If e.Button = MouseButtons.Right Then
            If Dev_lstMantConcesiones.SelectedIndex >= 0 Then
                MenuAsigZonas()
            End If

            Exit Sub
        End If

        If Dev_lstMantConcesiones.SelectedIndex >= 0 Then
            'cargamos el grid


            Dim ColListZona As String = ""
            Dim ColListConcesiones As String = ""
            Dim ColListAM As String = ""

            'coger los elementos de la listbox
            Dim listaValor As New List(Of String)
            GetList(Dev_lstMantAM, ColListAM, listaValor)
            GetList(Dev_lstMantZonas, ColListZona, listaValor)
            GetList(Dev_lstMantConcesiones, ColListConcesiones, listaValor)


            ' The point of sale list is refilled only when UserInfo.PuntosVenta is True; otherwise
            ' it is left untouched here. The grid query below joins puntosventa_7 either way.
            If UserInfo.PuntosVenta = True Then
                RellenarPuntosVenta()
            End If

            'nos traemos los datos de las concesiones seleccionadas de las zonas seleccionadas
            Dim Consulta As String = "SELECT DISTINCT arma_7.IDARMA,ArMa_7.NOMBRE AS [Ar.Manager],zona_7.IDZONA,zona_7.NOMBRE AS ZONA, concesion_7.IDCONCESION,concesion_7.CODCONCESION,concesion_7.NOMBRE AS CONCESION, "
            Consulta = Consulta & " puntosventa_7.IDPV,puntosventa_7.CODPV,puntosventa_7.NOMBRE as PUNTOVENTA,"

            Consulta = Consulta & " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
            Consulta = Consulta & " ,red_7.SPLIT as [SPLIT(%)] "
            ' The WHERE adds concesion_7.IDCONCESION IN (...) and a further IDUNICO check on
            ' concesion_7 to the zone-level filters.
            Consulta = Consulta & " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO " &
                " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA" &
                " AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA" &
                " AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "' " &
                " AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA" &
                " AND  puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION " &
                " AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "') " &
                " INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV" &
                " WHERE  arma_7.IDARMA in (" & ColListAM & ") " &
                " AND zona_7.IDZONA in (" & ColListZona & ") " &
                " AND concesion_7.IDCONCESION in (" & ColListConcesiones & ") " &
                " AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " AND concesion_7.IDUNICO ='" & UserInfo.IdUnico & "' " &
                " and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and  PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'" &
                " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"

            Consulta = Consulta & ",puntosventa_7.NOMBRE"
            Consulta = Consulta & ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
            ' Loaded with the concession-level constant, then the regions are refreshed.
            RellenarGrid(constCONCESION, Consulta)
            RellenarRegiones()
        End If
    End Sub


    ''' <summary>
    ''' Builds a popup with one submenu per area manager, excluding IDARMA 99, each holding a button
    ''' for each of its zones. It is shown at the mouse pointer.
    ''' </summary>
    Private Sub MenuAsigZonas()
        Dim Menu As New PopupMenu
        With Menu
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment =
                                    DevExpress.Utils.HorzAlignment.Center
            .ShowCaption = True

            Dim sql As String = "SELECT DISTINCT arma_7.IDARMA,ArMa_7.NOMBRE AS ANOMBRE,zona_7.IDZONA,zona_7.NOMBRE AS ZNOMBRE "
            sql = sql + " FROM Arma_7, zona_7"
            ' Red and IdUnico are trimmed before they go into the literals, so padded values still
            ' match. The comma join between the two tables is tied by EMPRESA, IDUNICO and IDARMA
            ' in this WHERE.
            sql = sql + " WHERE arma_7.IDARMA <> 99 AND arma_7.EMPRESA='" & UserInfo.Red.Trim & "' AND arma_7.IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            sql = sql + " AND arma_7.EMPRESA=zona_7.EMPRESA AND arma_7.IDUNICO=zona_7.IDUNICO AND arma_7.IDARMA=zona_7.IDARMA "
            ' Sorting by IDARMA keeps each area manager's zones in consecutive rows. The loop
            ' relies on this, because it opens a new submenu only when the name differs from the
            ' previous row.
            sql = sql + " ORDER BY arma_7.IDARMA,zona_7.IDZONA"
            Dim Ds As New DataSet
            ' The rows are read back through the table named "Table" of the returned DataSet, for
            ' the database in UserInfo.DataBase.
            Ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            Dim NOMBRE As New DevExpress.XtraBars.BarSubItem
            Dim AMAnt As String = ""

            For I As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                ' A new submenu is made when the area manager name differs from the last one seen
                ' and the zone name is not empty. AMAnt then holds that name for the next rows.
                If AMAnt <> Ds.Tables("Table").Rows(I)("ANOMBRE") AndAlso "" <> Ds.Tables("Table").Rows(I)("ZNOMBRE") Then
                    NOMBRE = CargarSubMenuBasket(Menu, Ds.Tables("Table").Rows(I)("ANOMBRE"), Ds.Tables("Table").Rows(I)("ANOMBRE"), "ANOMBRE", False)
                    AMAnt = Ds.Tables("Table").Rows(I)("ANOMBRE")

                End If
                Dim bbiNOMBRE As New BarButtonItem
                With bbiNOMBRE
                    ' Tag joins both ids with "***": IDARMA 3 and IDZONA 12 give "3***12". Every
                    ' zone button has the same Name, so only the Tag tells them apart.
                    .Tag = String.Format("{0}***{1}", Ds.Tables("Table").Rows(I)("IDARMA"), Ds.Tables("Table").Rows(I)("IDZONA"))
                    .Caption = Ds.Tables("Table").Rows(I)("ZNOMBRE")
                    .Name = "MenuAsigZona"
                End With
                ' Each zone button goes into the submenu most recently returned by
                ' CargarSubMenuBasket.
                NOMBRE.AddItem(bbiNOMBRE)

            Next
        End With

        ' Cursor.Position is in screen coordinates, which is what ShowPopup takes, so the menu
        ' opens where the click happened.
        Menu.ShowPopup(Cursor.Position)
    End Sub

    ''' <summary>
    ''' Builds a flat popup of every area manager for this Red and IdUnico except IDARMA 99, and
    ''' shows it at the pointer. Each item carries its IDARMA as Tag and the shared Name
    ''' MenuAsigAreaManager.
    ''' </summary>
    Private Sub MenuAsigAreaManager()
        Dim Menu As New PopupMenu
        ' A PopupMenu is shown through its BarManager, so Manager has to be set before ShowPopup.
        Menu.Manager = BarManager1
        With Menu
            .MenuAppearance.MenuCaption.TextOptions.HAlignment =
                                    DevExpress.Utils.HorzAlignment.Center
            .ShowCaption = True

            Dim sql As String = "SELECT DISTINCT arma_7.IDARMA,ArMa_7.NOMBRE AS ANOMBRE "
            sql = sql + " FROM arma_7"
            sql = sql + " WHERE arma_7.IDARMA <> 99 AND arma_7.EMPRESA='" & UserInfo.Red.Trim & "' AND arma_7.IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            sql = sql + " ORDER BY arma_7.IDARMA"
            Dim Ds As New DataSet
            Ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            Dim NOMBRE As New DevExpress.XtraBars.BarSubItem

            For I As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                Dim bbiNOMBRE As New BarButtonItem
                With bbiNOMBRE
                    ' IDARMA 4 gives the Tag "4", a single id with no "***" separator, unlike the
                    ' zone menu's items.
                    .Tag = String.Format("{0}", Ds.Tables("Table").Rows(I)("IDARMA"))
                    .Caption = Ds.Tables("Table").Rows(I)("ANOMBRE")
                    .Name = "MenuAsigAreaManager"
                End With
                ' Items are added straight to the menu, with no submenus.
                Menu.AddItem(bbiNOMBRE)

            Next
        End With

        Menu.ShowPopup(Cursor.Position)
    End Sub

    ''' <summary>
    ''' A right click on a selected point of sale opens MenuAsigConcesiones and stops. Any other
    ''' button fills the grid filtered by all four list selections, without refilling any list.
    ''' </summary>
    Private Sub Dev_lstMantPV_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_lstMantPV.MouseUp
        If e.Button = MouseButtons.Right Then
            If Dev_lstMantPV.SelectedIndex >= 0 Then
                MenuAsigConcesiones()
            End If

            Exit Sub
        End If


        If Dev_lstMantPV.SelectedIndex >= 0 Then
            'cargamos el grid


            Dim ColListPuntosVenta As String = ""
            Dim ColListConcesiones As String = ""
            Dim ColListZona As String = ""
            Dim ColListAM As String = ""

            'coger los elementos de la listbox
            Dim listaValor As New List(Of String)
            GetList(Dev_lstMantAM, ColListAM, listaValor)
            GetList(Dev_lstMantZonas, ColListZona, listaValor)
            GetList(Dev_lstMantConcesiones, ColListConcesiones, listaValor)
            ' All four lists are read, so a point of sale appears only if its area manager, zone
            ' and concession are also selected.
            GetList(Dev_lstMantPV, ColListPuntosVenta, listaValor)


            'nos traemos los datos de las puntos de ventas seleccionadas de las concesiones seleccionadas
            Dim Consulta As String = "SELECT DISTINCT arma_7.IDARMA,ArMa_7.NOMBRE AS [Ar.Manager],zona_7.IDZONA,zona_7.NOMBRE AS ZONA, concesion_7.IDCONCESION,concesion_7.CODCONCESION,concesion_7.NOMBRE AS CONCESION, "
            Consulta = Consulta & " puntosventa_7.IDPV,puntosventa_7.CODPV,puntosventa_7.NOMBRE as PUNTOVENTA,"

            Consulta = Consulta & " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
            Consulta = Consulta & " ,red_7.SPLIT as [SPLIT(%)] "
            ' Same joins as the concession query, but most UserInfo values and all four id lists
            ' are trimmed before concatenation. The WHERE adds puntosventa_7.IDPV IN (...).
            Consulta = Consulta & " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO " &
                " AND arma_7.IDUNICO ='" & UserInfo.IdUnico.Trim & "'" &
                " INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA" &
                " AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "'" &
                " INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA" &
                " AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red.Trim & "' " &
                " AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico.Trim & "' " &
                " INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA" &
                " AND puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION " &
                " AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red.Trim & "') " &
                " INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV" &
                " WHERE  arma_7.IDARMA in (" & ColListAM.Trim & ") " &
                " AND zona_7.IDZONA in (" & ColListZona.Trim & ") " &
                " AND concesion_7.IDCONCESION in (" & ColListConcesiones.Trim & ") " &
                " AND puntosventa_7.IDPV in (" & ColListPuntosVenta.Trim & ") " &
                " AND zona_7.IDUNICO ='" & UserInfo.IdUnico.Trim & "' " &
                " AND concesion_7.IDUNICO ='" & UserInfo.IdUnico.Trim & "' " &
                " and IdUser='" & UserInfo.IdUser.Trim.Replace("'", "''") & "' and  PassUser='" & UserInfo.PassUser.Trim.Replace("'", "''") & "' and  Product='" & UserInfo.Product.Trim & "' and  BbDd='" & UserInfo.DataBase.Trim & "'" &
                 " ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"
            ' These appends again extend the ORDER BY that closes the string.
            Consulta = Consulta & ",puntosventa_7.NOMBRE"
            Consulta = Consulta & ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"

            ' Loaded with the point of sale constant, and the regions are refreshed after the
            ' grid.
            RellenarGrid(constPUNTOVENTA, Consulta)
            RellenarRegiones()
        End If
    End Sub


End Class
End Namespace
