' Refreshes the maintenance grid from the items selected in two list hierarchies: area manager,
' zone, concession and point of sale, and region with province. RefrescarGridMantenimiento reads
' each selected "id | name" item and builds one SELECT over the network tables. It narrows the
' query with an AND clause for each selected level and passes it to RellenarGrid, along with the
' constant and name of the deepest selected level. The shared helpers TextoSQL, AliasSQL and
' NumeroSQL shape every value concatenated into the query text: quoted text, bracketed aliases and
' numeric identifiers.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.XtraPivotGrid.PivotTableFieldExpressionBindingsHelper
Imports System.Windows.Forms
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Spreadsheet.Functions
Imports DevExpress.XtraSpreadsheet.Forms
Imports DevExpress.Mvvm.Native
Imports DevExpress.Data.Helpers.SqlParser
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.LookAndFeel


Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns



Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' These level constants are passed as the first argument of RellenarGrid. The deepest selected
    ''' level wins, so a selected point of sale sends constPUNTOVENTA even though the area manager
    ''' and zone filters are also in the query.
    ''' </summary>
    Private Const constAM As String = "AREAMANAGER"
    Private Const constZONA As String = "ZONA"
    Private Const constPUNTOVENTA As String = "PUNTOVENTA"

    'PESTAÑA DE MANTENIMIENTO_________________________________________________________________________________________________________________
    Private Sub RefrescarGridMantenimiento()
        ' The wait cursor covers the database round trip and is set back to the default at the end
        ' of the method.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Each block starts the query fresh with "=" and then only appends to it, so ORDER BY has
        ' to be the last piece added.
        Dim varAux_SQL As String = ""


        ' Identifiers stay strings as cut from the list text; NumeroSQL turns each one into a
        ' numeric literal when it enters the query.
        Dim iId_AM As String
        Dim iId_Zona As String
        Dim iId_Concesion As String
        Dim iId_PV As String
        Dim nombreAM As String
        Dim nombreZona As String
        Dim nombreConcesion As String
        Dim nombrePV As String

        ' Runs before any of the selection checks below, which test the varMant* fields and the
        ' SelectedIndex of each list.
        ComprobarSeleccionMantenimiento()

        'AREA MANAGER__________________________________________________________________________________
        If varMantAM.Length > 0 AndAlso Dev_lstMantAM.SelectedIndex >= 0 Then
            ' The area manager hierarchy shows its results on the first tab page. If a region is
            ' also selected, the region block rebuilds the query, calls RellenarGrid a second time
            ' and leaves the second tab selected.
            Dev_DockTab2.SelectedTabPageIndex = 0
            ' Items have the form "id | name", and InStr returns the 1-based position of the
            ' separator. For "12 | Norte", InStr gives 3 and Substring(0, 2) yields "12". An item
            ' without the separator makes InStr return 0, and Substring then throws.
            iId_AM = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
            ' The name starts two characters after the 1-based separator position. For "12 |
            ' Norte" (length 10), the start is 3 + 2 = 5 and the length is 10 - 3 - 2 = 5, which
            ' gives "Norte".
            nombreAM = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") + 2, Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Length - InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 2)


            ' Column aliases come from the level labels in UserInfo.nivelesRed, so grid headers
            ' follow the network's own naming. AliasSQL keeps a "]" in a label from ending the
            ' bracketed alias early.
            varAux_SQL = " SELECT DISTINCT ArMa.IDARMA as [" & AliasSQL(UserInfo.nivelesRed.Nivel1_Id) & "],ArMa.NOMBRE AS [" & AliasSQL(UserInfo.nivelesRed.Nivel1) & "],"
            varAux_SQL &= " zona.IDZONA as [" & AliasSQL(UserInfo.nivelesRed.Nivel2_Id) & "],zona.NOMBRE AS [" & AliasSQL(UserInfo.nivelesRed.Nivel2) & "],"
            varAux_SQL &= " concesion.IDCONCESION as [" & AliasSQL(UserInfo.nivelesRed.Nivel3_Id) & "],concesion.CODCONCESION as [" & AliasSQL(UserInfo.nivelesRed.Nivel3_Cod) & "],concesion.NOMBRE  AS [" & AliasSQL(UserInfo.nivelesRed.Nivel3) & "],"
            ' RIGHT('0'+CAST(...),5) pads postal codes to five characters. 8001 becomes "08001",
            ' while 28001 becomes "028001" and is cut back to "28001".
            varAux_SQL &= " PUNTOSVENTA.IDPV as [" & AliasSQL(UserInfo.nivelesRed.Nivel4_Id) & "],PUNTOSVENTA.CODPV as [" & AliasSQL(UserInfo.nivelesRed.Nivel4_Cod) & "],PUNTOSVENTA.NOMBRE  AS [" & AliasSQL(UserInfo.nivelesRed.Nivel4) & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            ' The tables are joined by commas in FROM and linked only by the equality conditions
            ' in WHERE, so dropping one of those conditions would multiply rows. DISTINCT removes
            ' any repeats that remain.
            varAux_SQL &= " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,"
            ' The province set is the rows of usrProvinciasOnline that match the current user,
            ' password, product and database. Because red.IDPROV must match one of them, points of
            ' sale in provinces outside that set never appear.
            varAux_SQL &= " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & TextoSQL(UserInfo.IdUser) & "' and PassUser='" & TextoSQL(UserInfo.PassUser) & "' and Product='" & TextoSQL(UserInfo.Product) & "' and BbDd='" & TextoSQL(UserInfo.DataBase) & "') provincia"
            varAux_SQL &= " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            varAux_SQL &= " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            varAux_SQL &= " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            varAux_SQL &= " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            varAux_SQL &= " AND red.IDPROV = provincia.IDPROV "
            ' Restricts the arma table to the user's network and company; the join conditions
            ' above carry the same ID_RED and EMPRESA down to zone, concession, red and point of
            ' sale.
            varAux_SQL &= " AND arma.ID_RED ='" & TextoSQL(UserInfo.idRed) & "' AND arma.EMPRESA ='" & TextoSQL(UserInfo.Red) & "'"

            varAux_SQL &= " AND ArMa.IDARMA=" & NumeroSQL(iId_AM) & " "

            'ZONA_____________________________________________________________________________
            If varMantZona.Length > 0 AndAlso Dev_lstMantZonas.SelectedIndex >= 0 Then
                ' The zone filter can only be added on top of an area manager filter, because this
                ' block is nested inside it.
                iId_Zona = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
                nombreZona = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") + 2, Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Length - InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 2)

                varAux_SQL &= " AND zona.IDZONA=" & NumeroSQL(iId_Zona) & " "

                'CONCESION_______________________________________________________________
                If varMantConcesion.Length > 0 AndAlso Dev_lstMantConcesiones.SelectedIndex >= 0 Then
                    'PUNTO DE VENTA_________________________
                    If varMantPv.Length > 0 AndAlso Dev_lstMantPV.SelectedIndex >= 0 Then
                        ' Reaching this branch needs a selection in both the concession and
                        ' point-of-sale lists. With a point of sale selected but no concession,
                        ' the code falls back to the zone query.
                        iId_Concesion = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
                        Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | "), Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | "))
                        iId_PV = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 1)
                        nombrePV = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") + 2, Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Length - InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 2)

                        varAux_SQL &= " AND concesion.IDCONCESION=" & NumeroSQL(iId_Concesion) & " "
                        varAux_SQL &= " AND puntosventa.IDPV=" & NumeroSQL(iId_PV) & " "

                        ' ORDER BY is appended only after every filter for the chosen depth, which
                        ' is why each branch adds it just before calling RellenarGrid.
                        varAux_SQL = varAux_SQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

                        'Pintar Grid _______________________________________________________________
                        RellenarGrid(constPUNTOVENTA, varAux_SQL, nombrePV, "")
                    Else
                        ' With a concession selected but no point of sale, the query stops at the
                        ' concession filter and the grid is labelled with the concession name.
                        iId_Concesion = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
                        nombreConcesion = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 2)

                        varAux_SQL &= " AND concesion.IDCONCESION=" & NumeroSQL(iId_Concesion) & " "

                        varAux_SQL = varAux_SQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

                        'Pintar Grid _______________________________________________________________
                        RellenarGrid(constCONCESION, varAux_SQL, nombreConcesion, "")
                    End If
                Else
                    ' Here the zone is the deepest level used, and any point-of-sale selection is
                    ' ignored without a concession.
                    varAux_SQL = varAux_SQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

                    'Pintar Grid _______________________________________________________________
                    RellenarGrid(constZONA, varAux_SQL, nombreZona, "")
                End If
            Else
                ' Only the area manager is selected, so the grid lists every zone, concession and
                ' point of sale under it.
                varAux_SQL = varAux_SQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

                'Pintar Grid _______________________________________________________________
                RellenarGrid(constAM, varAux_SQL, nombreAM, "")
            End If
        End If

        'REGIONAL PREVENTA______________________________________________________________________________
        If varMantReg.Length > 0 AndAlso Dev_lstMantRegiones.SelectedIndex >= 0 Then
            ' The region hierarchy shows its results on the second tab page. This block rebuilds
            ' the query from scratch rather than appending to the area manager query.
            Dev_DockTab2.SelectedTabPageIndex = 1
            Dim idReg As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
            Dim nombreReg As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 2)

            varAux_SQL = " SELECT DISTINCT ArMa.IDARMA as [" & AliasSQL(UserInfo.nivelesRed.Nivel1_Id) & "],ArMa.NOMBRE AS [" & AliasSQL(UserInfo.nivelesRed.Nivel1) & "],"
            varAux_SQL &= " zona.IDZONA as [" & AliasSQL(UserInfo.nivelesRed.Nivel2_Id) & "],zona.NOMBRE AS [" & AliasSQL(UserInfo.nivelesRed.Nivel2) & "],"
            varAux_SQL &= " concesion.IDCONCESION as [" & AliasSQL(UserInfo.nivelesRed.Nivel3_Id) & "],concesion.CODCONCESION as [" & AliasSQL(UserInfo.nivelesRed.Nivel3_Cod) & "],concesion.NOMBRE  AS [" & AliasSQL(UserInfo.nivelesRed.Nivel3) & "],"
            varAux_SQL &= " PUNTOSVENTA.IDPV as [" & AliasSQL(UserInfo.nivelesRed.Nivel4_Id) & "],PUNTOSVENTA.CODPV as [" & AliasSQL(UserInfo.nivelesRed.Nivel4_Cod) & "],PUNTOSVENTA.NOMBRE  AS [" & AliasSQL(UserInfo.nivelesRed.Nivel4) & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            ' Adds region and idr_idp, which maps provinces to regions. A row reaches its region
            ' through its province (Idr_Idp.IDPROV = red.IDPROV), not through the area manager
            ' chain.
            varAux_SQL &= " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,region_redes_7 region,idr_idp_redes_7 Idr_Idp,"
            varAux_SQL &= " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & TextoSQL(UserInfo.IdUser) & "' and PassUser='" & TextoSQL(UserInfo.PassUser) & "' and Product='" & TextoSQL(UserInfo.Product) & "' and BbDd='" & TextoSQL(UserInfo.DataBase) & "') provincia"
            varAux_SQL &= " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            varAux_SQL &= " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            varAux_SQL &= " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            varAux_SQL &= " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            varAux_SQL &= " AND red.IDPROV = provincia.IDPROV "
            varAux_SQL &= " AND region.ID_RED=red.ID_RED and region.EMPRESA=red.EMPRESA"
            varAux_SQL &= " and region.ID_RED=Idr_Idp.ID_RED and region.EMPRESA=Idr_Idp.EMPRESA and region.IDREGION=Idr_Idp.IDREGION"
            varAux_SQL &= " AND Idr_Idp.ID_RED=red.ID_RED and Idr_Idp.EMPRESA=red.EMPRESA and Idr_Idp.IDPROV=red.IDPROV"
            varAux_SQL &= " AND arma.ID_RED ='" & TextoSQL(UserInfo.idRed) & "' AND arma.EMPRESA ='" & TextoSQL(UserInfo.Red) & "'"

            ' A point of sale is included when its province is mapped to the selected region.
            varAux_SQL &= " AND idr_idp.IDREGION=" & NumeroSQL(idReg) & " "

            'PROVINCIA_____________________________________________________________________________
            If varMantProvincia.Length > 0 AndAlso Dev_lstMantProvincias.SelectedIndex >= 0 Then
                Dim idProv As String = Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString, " | ") - 1)
                Dim nombreProv As String = Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString.Substring(InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString, " | ") + 2, Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString.Length - InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString, " | ") - 2)

                ' If the selected province is not mapped to that region in idr_idp, the query
                ' returns no rows.
                varAux_SQL &= " AND idr_idp.IDPROV=" & NumeroSQL(idProv) & " "

                varAux_SQL = varAux_SQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

                'Pintar Grid _______________________________________________________________
                RellenarGrid(constPROVINCIA, varAux_SQL, nombreProv, "")
            Else
                varAux_SQL = varAux_SQL & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"

                'Pintar Grid _______________________________________________________________
                RellenarGrid(constREGION, varAux_SQL, nombreReg, "")
            End If
        End If


        ' If no list in either hierarchy has a usable selection, no query runs and only this
        ' option and the cursor change. With merging on, the grid view joins adjacent equal cells,
        ' and the ORDER BY places equal values next to each other.
        gvMantenimiento.OptionsView.AllowCellMerge = mostrarMezclados

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    'Escapa las comillas simples de un valor que va entre comillas en la consulta
    Private Shared Function TextoSQL(valor As Object) As String
        ' Doubles each single quote so the value stays inside its '...' literal; for example,
        ' O'Neil becomes O''Neil.
        Return Replace(CStr(valor), "'", "''")
    End Function

    'Escapa el corchete de cierre de un alias que va entre corchetes en la consulta
    Private Shared Function AliasSQL(valor As Object) As String
        ' Doubles "]" so that a label Ventas]X is written as [Ventas]]X] and read back as
        ' Ventas]X.
        Return Replace(CStr(valor), "]", "]]")
    End Function

    'Devuelve un identificador numérico como literal de la consulta
    Private Shared Function NumeroSQL(valor As String) As String
        ' NumberStyles.Number with the invariant culture accepts surrounding spaces, a sign, ","
        ' group separators and "." as the decimal point, so " 1,234 " reads as 1234. Any other
        ' text throws FormatException before the query runs.
        Dim numero As Decimal = Decimal.Parse(valor, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture)
        ' Formatting with the invariant culture yields only digits, an optional "-" and ".",
        ' whatever the machine's locale. The parsed scale is kept, so "12.50" stays "12.50".
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
