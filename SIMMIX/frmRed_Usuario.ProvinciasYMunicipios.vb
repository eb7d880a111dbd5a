Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports PELRAVEL.Controls
Imports PELRAVEL_Base
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraLayout.Customization


Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each of these names is passed as the first argument of RellenarGrid, so the grid call states
    ''' which list the filter came from: concession, region or province.
    ''' </summary>
    Private Const constCONCESION As String = "CONCESION"
    Private Const constREGION As String = "REGION"
    Private Const constPROVINCIA As String = "PROVINCIA"

    ''' <summary>
    ''' Shows the network rows of the clicked concession, narrowed by the zone and AM chosen above
    ''' it, then reloads the regions. Nothing happens when the click leaves no concession selected.
    ''' </summary>
    Private Sub Dev_lstMantConcesiones_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstMantConcesiones.MouseUp
        If Dev_lstMantConcesiones.SelectedIndex >= 0 Then
            ' The code is the text before " | ". For example, "12 | Norte" gives InStr 3
            ' (1-based), so Substring(0, 2) returns "12".
            Dim CodigoFiltro As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
            ' The name starts two characters after InStr's 1-based position and runs to the end.
            ' For "12 | Norte" (length 10, InStr 3), Substring(5, 10 - 3 - 2) returns "Norte".
            Dim NombreFiltro As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 2)

            ' The zone and AM lists are read at their SelectedIndex without a check, so each must
            ' have a selected item when a concession is clicked.
            Dim CodigoFiltroZona As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString, " | ") - 1)
            Dim CodigoFiltroAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
            ' The points-of-sale list is reloaded only when the user's PuntosVenta flag is set.
            If Declaraciones.UserInfo.PuntosVenta Then


                RellenarPuntosVenta()
            End If
            ' The id and name columns are aliased with the user's own level names from nivelesRed,
            ' so the grid headers follow the level naming of the user's network.
            Dim strComando As String = " SELECT DISTINCT ArMa.IDARMA as [" & Declaraciones.UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel1 & "],"
            strComando = strComando + " zona.IDZONA as [" & Declaraciones.UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "],"
            strComando = strComando + " concesion.IDCONCESION as [" + Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" + Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" + Declaraciones.UserInfo.nivelesRed.Nivel3 & "],"
            ' CP is padded to five digits as in RellenarAsigCP, and the grid shows it in that
            ' form. For example, 8001 becomes "08001".
            strComando = strComando + " PUNTOSVENTA.IDPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            ' The tables are listed with commas and every join condition sits in the WHERE clause
            ' below. A table added here needs its join conditions too, or it multiplies the rows.
            strComando = strComando & " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,"
            ' The derived table keeps only the usrProvinciasOnline rows for this user, product and
            ' database. Because it is joined on IDPROV, the grid shows only provinces the user
            ' has. Single quotes are doubled in IdUser and PassUser only.
            strComando = strComando & " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(Declaraciones.UserInfo.PassUser, "'", "''") & "' and Product='" & Declaraciones.UserInfo.Product & "' and BbDd='" & Declaraciones.UserInfo.DataBase & "') provincia"
            strComando = strComando & " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            strComando = strComando & " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            strComando = strComando & " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            strComando = strComando & " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            strComando = strComando & " AND red.IDPROV = provincia.IDPROV "
            ' idRed and Red are compared as quoted literals, while the AM, zone and concession
            ' codes below go in unquoted, so those codes must be numeric text.
            strComando = strComando + " AND arma.ID_RED ='" + Declaraciones.UserInfo.idRed + "' AND arma.EMPRESA ='" + Declaraciones.UserInfo.Red + "'"
            strComando = strComando + " AND ArMa.IDARMA=" + CodigoFiltroAM + " "
            strComando = strComando + " AND zona.IDZONA=" + CodigoFiltroZona + " "
            strComando = strComando + " AND concesion.IDCONCESION=" + CodigoFiltro + " "
            strComando = strComando & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"
            ' The concession name goes to the grid as the filter label, and the fourth argument
            ' stays empty because no province is involved.
            RellenarGrid(constCONCESION, strComando, NombreFiltro, "")
            ' The regions are reloaded after the grid, so the region list matches the concession
            ' just chosen.
            RellenarRegiones()
        End If
    End Sub

    ''' <summary>
    ''' Shows every network row whose province belongs to the clicked region. It first reloads the
    ''' province list for that region, then fills the grid, then reloads the area managers.
    ''' </summary>
    Private Sub Dev_lstMantRegiones_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstMantRegiones.MouseUp
        If Dev_lstMantRegiones.SelectedIndex >= 0 Then

            Dim CodigoFiltro As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
            Dim NombreFiltro As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 2)

            ' RellenarProvincias reads the same SelectedIndex of the region list, so the province
            ' list and the grid always describe the same region.
            RellenarProvincias()

            Dim strComando As String = " SELECT DISTINCT ArMa.IDARMA as [" & Declaraciones.UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel1 & "],"
            strComando = strComando + " zona.IDZONA as [" & Declaraciones.UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "],"
            strComando = strComando + " concesion.IDCONCESION as [" + Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" + Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" + Declaraciones.UserInfo.nivelesRed.Nivel3 & "],"
            strComando = strComando + " PUNTOSVENTA.IDPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            ' Compared with the concession query, this one adds region and Idr_Idp, because the
            ' region of a province is known only through the idr_idp table.
            strComando = strComando & " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,region_redes_7 region,idr_idp_redes_7 Idr_Idp,"
            strComando = strComando & " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(Declaraciones.UserInfo.PassUser, "'", "''") & "' and Product='" & Declaraciones.UserInfo.Product & "' and BbDd='" & Declaraciones.UserInfo.DataBase & "') provincia"
            strComando = strComando & " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            strComando = strComando & " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            strComando = strComando & " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            strComando = strComando & " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            strComando = strComando & " AND red.IDPROV = provincia.IDPROV "
            ' These three lines chain region to Idr_Idp to red on network, company and province,
            ' so each red row picks up the regions of its province.
            strComando = strComando & " AND region.ID_RED=red.ID_RED and region.EMPRESA=red.EMPRESA"
            strComando = strComando & " and region.ID_RED=Idr_Idp.ID_RED and region.EMPRESA=Idr_Idp.EMPRESA and region.IDREGION=Idr_Idp.IDREGION"
            strComando = strComando & " AND Idr_Idp.ID_RED=red.ID_RED and Idr_Idp.EMPRESA=red.EMPRESA and Idr_Idp.IDPROV=red.IDPROV"
            strComando = strComando + " AND arma.ID_RED ='" + Declaraciones.UserInfo.idRed + "' AND arma.EMPRESA ='" + Declaraciones.UserInfo.Red + "'"
            ' The region is filtered on idr_idp.IDREGION, the same column
            ' ComprobarSeleccionMantenimiento uses for regions.
            strComando = strComando + " AND idr_idp.IDREGION=" + CodigoFiltro & " "
            strComando = strComando & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"
            RellenarGrid(constREGION, strComando, NombreFiltro, "")
            ' The area manager list is reloaded after the grid, so it reflects the newly chosen
            ' region.
            RellenarAreasManager()

        End If
    End Sub

    ''' <summary>
    ''' Needs both a region and a province selected, since the rows are filtered by the pair. A
    ''' click that leaves either list unselected does nothing.
    ''' </summary>
    Private Sub Dev_lstMantProvincias_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstMantProvincias.MouseUp
        If Dev_lstMantRegiones.SelectedIndex >= 0 AndAlso Dev_lstMantProvincias.SelectedIndex >= 0 Then

            Dim CodigoRegionFiltro As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
            ' The grid label still comes from the region, and the province name is passed
            ' separately as the fourth argument of RellenarGrid.
            Dim NombreFiltro As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 2)

            Dim CodigoProvinciaFiltro As String = Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString, " | ") - 1)
            Dim ProvinciaFiltro As String = Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString.Substring(InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString, " | ") + 2, Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString.Length - InStr(Dev_lstMantProvincias.Items(Dev_lstMantProvincias.SelectedIndex).ToString, " | ") - 2)

            Dim strComando As String = " SELECT DISTINCT ArMa.IDARMA as [" & Declaraciones.UserInfo.nivelesRed.Nivel1_Id & "],ArMa.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel1 & "],"
            strComando = strComando + " zona.IDZONA as [" & Declaraciones.UserInfo.nivelesRed.Nivel2_Id & "],zona.NOMBRE AS [" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "],"
            strComando = strComando + " concesion.IDCONCESION as [" + Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "],concesion.CODCONCESION as [" + Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "],concesion.NOMBRE  AS [" + Declaraciones.UserInfo.nivelesRed.Nivel3 & "],"
            strComando = strComando + " PUNTOSVENTA.IDPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "],PUNTOSVENTA.CODPV as [" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "],PUNTOSVENTA.NOMBRE  AS [" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "],red.IDPROV,provincia.PROVINCIA AS PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5) AS CP,red.NMUNI AS MUNICIPIO,RED.SPLIT AS [SPLIT(%)] "
            strComando = strComando & " FROM Arma_redes_7 Arma ,zona_redes_7 zona ,concesion_redes_7 concesion,puntosventa_redes_7 puntosventa,red_redes_7 red,region_redes_7 region,idr_idp_redes_7 Idr_Idp,"
            strComando = strComando & " (select * from administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA where IdUser='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(Declaraciones.UserInfo.PassUser, "'", "''") & "' and Product='" & Declaraciones.UserInfo.Product & "' and BbDd='" & Declaraciones.UserInfo.DataBase & "') provincia"
            strComando = strComando & " WHERE arma.ID_RED = zona.ID_RED AND arma.EMPRESA = zona.EMPRESA AND arma.IDARMA = zona.IDARMA "
            strComando = strComando & " AND zona.ID_RED = concesion.ID_RED AND concesion.EMPRESA = zona.EMPRESA AND zona.IDARMA = concesion.IDARMA AND zona.IDZONA = concesion.IDZONA "
            strComando = strComando & " AND concesion.ID_RED = red.ID_RED AND concesion.EMPRESA = red.EMPRESA AND concesion.IDARMA = red.IDARMA AND zona.IDZONA = red.IDZONA AND concesion.IDCONCESION = red.IDCONCESION "
            strComando = strComando & " AND PUNTOSVENTA.EMPRESA = RED.EMPRESA AND PUNTOSVENTA.ID_RED = RED.ID_RED AND PUNTOSVENTA.IDARMA = RED.IDARMA AND PUNTOSVENTA.IDZONA = RED.IDZONA AND PUNTOSVENTA.IDCONCESION = RED.IDCONCESION AND PUNTOSVENTA.IDPV = RED.IDPV "
            strComando = strComando & " AND red.IDPROV = provincia.IDPROV "
            strComando = strComando & " AND region.ID_RED=red.ID_RED and region.EMPRESA=red.EMPRESA"
            strComando = strComando & " and region.ID_RED=Idr_Idp.ID_RED and region.EMPRESA=Idr_Idp.EMPRESA and region.IDREGION=Idr_Idp.IDREGION"
            strComando = strComando & " AND Idr_Idp.ID_RED=red.ID_RED and Idr_Idp.EMPRESA=red.EMPRESA and Idr_Idp.IDPROV=red.IDPROV"
            strComando = strComando + " AND arma.ID_RED ='" + Declaraciones.UserInfo.idRed + "' AND arma.EMPRESA ='" + Declaraciones.UserInfo.Red + "'"
            strComando = strComando + " AND idr_idp.IDREGION=" + CodigoRegionFiltro & " "
            strComando = strComando + " AND idr_idp.IDPROV=" + CodigoProvinciaFiltro & " "
            strComando = strComando & " ORDER BY arma.NOMBRE,zona.NOMBRE,concesion.NOMBRE,puntosventa.NOMBRE,provincia.PROVINCIA,RIGHT('0'+CAST(red.CPOST AS VARCHAR),5),red.NMUNI"
            RellenarGrid(constPROVINCIA, strComando, NombreFiltro, ProvinciaFiltro)
        End If
    End Sub

    ''' <summary>
    ''' Loads into the province list the provinces of the selected region that the user also has in
    ''' usrProvinciasOnline. The list caption then shows the region name and the province count.
    ''' </summary>
    Private Sub RellenarProvincias()


        If Dev_lstMantRegiones.SelectedIndex >= 0 Then
            Dim CodigoFiltro As String
            Dim NombreFiltro As String

            CodigoFiltro = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
            NombreFiltro = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 2)

            Dev_lstMantProvincias.Items.Clear()
            Dim myDs As New DataSet
            Dim strCommando As String
            ' The province id is padded to two digits. For example, 8 becomes "08" and 28 stays
            ' "28". Each item is then built as "08 | Name", which the " | " parsing in the
            ' handlers and in ComprobarSeleccionMantenimiento expects.
            strCommando = "SELECT DISTINCT RIGHT('0'+cast(PROVINCIA.IDPROV AS varchar),2),PROVINCIA.PROVINCIA "
            strCommando = strCommando + " FROM administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA INNER JOIN idr_idp_redes_7 IDR_IDP  ON PROVINCIA.IDPROV=IDR_IDP.IDPROV"
            strCommando = strCommando + " WHERE "
            ' The region code is inserted unquoted, so it has to be the numeric text parsed from
            ' the selected region item.
            strCommando = strCommando + " IDR_IDP.IDREGION =" + CodigoFiltro

            strCommando = strCommando + " and IdUser='" + Replace(Declaraciones.UserInfo.IdUser, "'", "''") + "' and  PassUser='" + Replace(Declaraciones.UserInfo.PassUser, "'", "''") + "' and  Product='" + Declaraciones.UserInfo.Product + "' and  BbDd='" + Declaraciones.UserInfo.DataBase & "'"
            strCommando = strCommando + " AND IDR_IDP.EMPRESA='" & Declaraciones.UserInfo.Red & "' "
            strCommando = strCommando + " AND IDR_IDP.ID_RED=" & Declaraciones.UserInfo.idRed & " "
            strCommando = strCommando + " ORDER BY PROVINCIA.PROVINCIA"


            myDs = WebDs.MyReader(strCommando, True, "YOUR_SERVICE_KEY", "Table", Declaraciones.UserInfo.DataBase)
            If myDs.Tables("Table").Rows.Count > 0 Then
                Dim intX As Integer
                For intX = 0 To myDs.Tables("Table").Rows.Count - 1
                    Dev_lstMantProvincias.Items.Add(myDs.Tables("Table").Rows(intX).Item(0) & " | " & myDs.Tables("Table").Rows(intX).Item(1))


                Next
            End If
            ' Clears the selection on the first item, so no province starts out selected after the
            ' reload.
            Dev_lstMantProvincias.SetSelected(0, False)
            ' The caption reads as "Norte -- 5" for a region named Norte with five provinces
            ' loaded.
            GCMantProvincias.Text = NombreFiltro & " -- " & Dev_lstMantProvincias.Items.Count

        End If


    End Sub

    ''' <summary>
    ''' Clicking the assignment provinces resets the municipalities, the postal codes and the filter
    ''' box. With at least one province selected it rebuilds the clauses, loads municipalities and
    ''' fills the grid. With none selected it empties the grid.
    ''' </summary>
    Private Sub Dev_lstAsigProvincias_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigProvincias.MouseUp
        ' DoEvents and the late-bound refresh repaint the list, so the new selection shows before
        ' the queries start.
        Application.DoEvents()
        sender.refresh()
        If Dev_lstAsigProvincias.SelectedItems.Count > 0 Then

            Dev_lstAsigMunicipios.Items.Clear()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstAsigCPs.Items.Clear()

            ' This must run before RellenarAsigMunicipios, which reads varAsigProvincia. The
            ' municipality and postal code lists were just cleared, so the clauses carry only the
            ' company and province conditions.
            ComprobarSeleccionAsignacion()

            RellenarAsigMunicipios()
            RellenarGridAsignacion(False)


        Else
            Dev_lstAsigMunicipios.Items.Clear()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstAsigCPs.Items.Clear()

            ' Binding a fresh DataSet and clearing the columns leaves the assignment grid empty,
            ' with no leftover columns from the last query.
            grdAsignacion.DataSource = New DataSet
            gvAsignacion.Columns.Clear()
            gvAsignacion.ViewCaption = " "

        End If
    End Sub

    ''' <summary>
    ''' Clicking municipalities reloads the postal codes for the selection and refills the grid.
    ''' When nothing stays selected, it clears the codes, disables the filter box and empties the
    ''' grid.
    ''' </summary>
    Private Sub Dev_lstAsigMunicipios_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigMunicipios.MouseUp
        Application.DoEvents()
        sender.refresh()

        If Dev_lstAsigMunicipios.SelectedItems.Count > 0 Then
            Dev_lstAsigCPs.Items.Clear()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = True

            ' The first call sets varAsigMunicipio, which RellenarAsigCP needs for its query. At
            ' that point the postal code list is empty, so varAsigCPall stays empty.
            ComprobarSeleccionAsignacion()
            RellenarAsigCP()
            ' The second call runs after the postal codes are loaded, so sqlWhereAsigOrMantAll now
            ' gets the CPOST condition with every loaded code.
            ComprobarSeleccionAsignacion()
            RellenarGridAsignacion(True)
        Else
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstAsigCPs.Items.Clear()
            grdAsignacion.DataSource = New DataSet
            gvAsignacion.Columns.Clear()

            gvAsignacion.ViewCaption = ""

        End If
    End Sub

    ''' <summary>
    ''' A postal code click refreshes the grid only while at least one code is selected. Clearing
    ''' every selection leaves the grid as it was.
    ''' </summary>
    Private Sub Dev_lstAsigCPs_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigCPs.MouseUp
        Application.DoEvents()
        sender.refresh()
        If Dev_lstAsigCPs.SelectedItems.Count > 0 Then

            ' With the codes now selected, sqlWhereAsigOrMant filters on them. The "All" clause
            ' uses them only when some, but not all, are selected.
            ComprobarSeleccionAsignacion()
            RellenarGridAsignacion(False)

        End If
    End Sub

    ''' <summary>
    ''' Fills the assignment province list with every province the user has in usrProvinciasOnline,
    ''' ordered by name. Each item is written as "08 | Name", the format
    ''' ComprobarSeleccionAsignacion parses for the id.
    ''' </summary>
    Private Sub RellenarProvinciasAsignacion()

        Dev_lstAsigProvincias.Items.Clear()
        Dim myDs As New DataSet
        Dim strCommando As String
        strCommando = "SELECT RIGHT('0'+cast(IDPROV AS varchar),2),PROVINCIA FROM administracionOnline.dbo.usrProvinciasOnline " & _
                      " WHERE IdUser='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(Declaraciones.UserInfo.PassUser, "'", "''") & "' and  Product='" & Declaraciones.UserInfo.Product & "' and  BbDd='" & Declaraciones.UserInfo.DataBase & "'" & _
                      " ORDER BY PROVINCIA "

        myDs = WebDs.MyReader(strCommando, True, "YOUR_SERVICE_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If myDs.Tables("Table").Rows.Count > 0 Then
            Dim intX As Integer

            For intX = 0 To myDs.Tables("Table").Rows.Count - 1
                Dev_lstAsigProvincias.Items.Add(myDs.Tables("Table").Rows(intX).Item(0).ToString & " | " & myDs.Tables("Table").Rows(intX).Item(1).ToString)
            Next

        End If

        Dev_lstAsigProvincias.SetSelected(0, False)
    End Sub

    ''' <summary>
    ''' Loads the municipalities of the selected assignment provinces from the user's territory
    ''' table. With no province id it only clears the selections, enables the filter box and returns
    ''' without a query.
    ''' </summary>
    Private Sub RellenarAsigMunicipios()

        If varAsigProvincia = "" Then
            Dev_lstAsigMunicipios.UnSelectAll()
            Dev_lstAsigCPs.UnSelectAll()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = True
            txtAsigFiltro.Focus()
            Exit Sub
        End If

        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        Dim myDs As New DataSet
        Dim strCommando As String

        ' varAsigProvincia is inserted as it stands inside IN (...), so it must already hold the
        ' comma-joined ids that ComprobarSeleccionAsignacion builds, such as "7,3".
        strCommando = "SELECT DISTINCT NMUNI FROM " & Declaraciones.UserInfo.tablaTerritorio & " WHERE idprov IN (" & varAsigProvincia & ") ORDER BY NMUNI"


        ' BeginUpdate holds repaints until EndUpdate, so a long list is drawn once rather than
        ' once per added item.
        Dev_lstAsigMunicipios.BeginUpdate()

        myDs = WebDs.MyReader(strCommando, True, "YOUR_SERVICE_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If myDs.Tables("Table").Rows.Count > 0 Then
            Dim intX As Integer

            For intX = 0 To myDs.Tables("Table").Rows.Count - 1
                Dev_lstAsigMunicipios.Items.Add(myDs.Tables("Table").Rows(intX).Item(0).ToString)
            Next

        End If
        Dev_lstAsigMunicipios.EndUpdate()

        Dev_lstAsigMunicipios.SetSelected(0, False)
        ' After the list loads, the filter box is emptied, enabled and focused, so typing a prefix
        ' is the next step.
        txtAsigFiltro.Text = ""
        txtAsigFiltro.Enabled = True
        txtAsigFiltro.Focus()
    End Sub

End Class
