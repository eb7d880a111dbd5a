Imports DevExpress.XtraSplashScreen

''' <summary>
''' User control with two DevExpress grids that show sales efficiency per sales point and per
''' concession for the current user and the network chosen in frmSeleccionRedSimulacion.
''' </summary>
Public Class UserC_gridEficienciaPVCuota
    ''' <summary>
    ''' Set during Load from the sales-point table: the number of rows with Eficiencia at or above
    ''' 1, and below 1.
    ''' </summary>
    Private Property numConcesionesEficientes As Double
    Private Property numConcesionesNoEficientes As Double
    ''' <summary>
    ''' Set during Load from the concession table: below 1 and at or above 1, respectively.
    ''' </summary>
    Private Property numPVNoEficientes As Double
    Private Property numPVeficientes As Double


    ''' <summary>
    ''' Builds, runs and formats two queries in turn, first per sales point and then per concession.
    ''' Each grid's footer totals need that grid's efficiency counts to be computed before its
    ''' summaries are added.
    ''' </summary>
    Private Sub UserC_gridEficienciaPV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim myWebDs1 As New DataSet
        Dim sql As New System.Text.StringBuilder

        ' Updates the text of the wait form already on screen so the user sees which grid is being
        ' generated.
        SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Eficiencia" + Chr(13) + Chr(10) + "por Punto de Venta...")
        sql.Append("SELECT pv.Nombre as Nombre," + Chr(13) + Chr(10))
        sql.Append(" " + vbTab + vbTab + " cr.NOMBRE AS 'Nombre Conc.'," + Chr(13) + Chr(10))
        sql.Append("       efi.Ventas as 'Matr.'," + Chr(13) + Chr(10))
        sql.Append("       efi.Mat_tot as 'Matr. Tot'," + Chr(13) + Chr(10))
        sql.Append("       efi.Potencial as Potencial," + Chr(13) + Chr(10))
        sql.Append("       efi.Cuota_Real as 'Cuota Real'," + Chr(13) + Chr(10))
        ' Eficiencia is sales divided by potential. NULLIF makes it NULL when potential is zero
        ' instead of raising a divide-by-zero error.
        sql.Append("       CONVERT(NUMERIC(10, 2), efi.Ventas/NULLIF(efi.potencial, 0)) AS Eficiencia, " + Chr(13) + Chr(10))
        sql.Append("       pv.Provincia as Provincia," + Chr(13) + Chr(10))
        sql.Append("       pv.Municipio as Municipio," + Chr(13) + Chr(10))
        sql.Append("       pv.CP as 'Código Postal'," + Chr(13) + Chr(10))
        sql.Append("       pv.Direccion as Dirección," + Chr(13) + Chr(10))
        sql.Append("       pv.IDZONA as Zona," + Chr(13) + Chr(10))
        sql.Append("       pv.IDCONCESION as Concesión," + Chr(13) + Chr(10))
        sql.Append("       pv.IDPV as 'Punto de Venta' " + Chr(13) + Chr(10))
        sql.Append("FROM   (SELECT idzona, idconcesion, idpv, CP_CONCE, " + Chr(13) + Chr(10))
        sql.Append("               CONVERT(NUMERIC(10,0),Sum(VtasPropias))                   AS Ventas, " + Chr(13) + Chr(10))
        ' Potencial is total market times the chosen share. For example, a potTotales sum of 1000
        ' and a marketShare of 12,5 gives 125.00. The comma is replaced so a culture that writes
        ' "12,5" still yields the SQL literal 12.5.
        sql.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales) * " + frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") + "/100)  AS Potencial, " + Chr(13) + Chr(10))
        sql.Append("               CONVERT(NUMERIC(10,0),Sum(potTotales))                    AS Mat_tot, " + Chr(13) + Chr(10))
        sql.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0) * 100  ) AS Cuota_Real " + Chr(13) + Chr(10))
        sql.Append("        FROM   " + UserInfo.bbddVentas + ".dbo.PV_VENTAS_Potencial_cuotas " + Chr(13) + Chr(10))
        ' Single quotes in the user id are doubled so the value stays inside the SQL string
        ' literal.
        sql.Append("        WHERE  ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' and Seleccion='Base' " + Chr(13) + Chr(10))
        ' sqlCpost is inserted verbatim into IN (...), so it must already be a comma-separated
        ' list of SQL literals. When it is empty, no postal-code filter is applied.
        If frmSeleccionRedSimulacion.sqlCpost <> "" Then
            sql.Append("    AND CP_CONCE in (" + frmSeleccionRedSimulacion.sqlCpost + ") ")
        End If
        ' Grouping also by CP_CONCE keeps one aggregate per postal code, which the join below
        ' matches against the sales point's CP.
        sql.Append("        GROUP  BY idzona, idconcesion, idpv, CP_CONCE) efi, " + Chr(13) + Chr(10))
        sql.Append("       [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] pv, " + Chr(13) + Chr(10))
        sql.Append("   " + vbTab + " [" + UserInfo.DataBase + "].[dbo].Concesion_Redes_7 cr " + Chr(13) + Chr(10))

        sql.Append("WHERE  pv.ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' " + Chr(13) + Chr(10))
        sql.Append("       AND efi.CP_CONCE = pv.CP ")
        sql.Append(" " + vbTab + "     AND cr.IDZONA = pv.IDZONA ")
        sql.Append("       AND cr.IDCONCESION = pv.IDCONCESION ")
        sql.Append("       AND efi.CP_CONCE = pv.CP ")
        sql.Append(" " + vbTab + "     AND cr.IDZONA = efi.IDZONA ")
        sql.Append("       AND cr.IDCONCESION = efi.IDCONCESION ")
        ' Restricts concessions to the network selected on the simulation form.
        sql.Append("       AND cr.ID_RED= " & frmSeleccionRedSimulacion.id_red)
        ' Least efficient sales points come first. NULL efficiencies sort before all values in
        ' ascending order.
        sql.Append("       Order by eficiencia asc")
        ' The result comes back as a DataSet whose table is named "Table", which the next line
        ' reads by that name.
        myWebDs1 = PELRAVEL_Base.WebDs.MyReader(sql.ToString, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)

        Dim t1 As DataTable = myWebDs1.Tables("Table")

        ' Column lookups below use the SQL aliases as column names, so renaming an alias breaks
        ' them.
        cargarDataGridDesdeDataTable(t1, grcEficienciaPV, grvEficienciaPV, False, Nothing)



        With grvEficienciaPV

            .OptionsView.ShowViewCaption = True
            .ViewCaption = "Eficiencia por Punto de Venta"
            ' The id columns are hidden but stay in the data source because the double-click
            ' handler reads them.
            .Columns("Zona").Visible = False
            .Columns("Concesión").Visible = False
            .Columns("Punto de Venta").Visible = False
            .Columns("Matr.").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            .Columns("Matr.").DisplayFormat.FormatString = "{0:n0}"
            .Columns("Matr. Tot").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            .Columns("Matr. Tot").DisplayFormat.FormatString = "{0:n0}"

            ' A row with NULL Eficiencia (zero potential) matches neither filter, so the two
            ' counts can add up to fewer than the row count. For example, 125 potential and 150
            ' sales gives 1.20, which is counted here.
            numConcesionesEficientes = t1.Select("Eficiencia >= 1").Length

            numConcesionesNoEficientes = t1.Select("Eficiencia < 1").Length
        End With

        singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Count, "Nombre", "{0:n0} Puntos de Venta")
        singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Sum, "Matr.", "{0:n0}")
        singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Sum, "Matr. Tot", "{0:n0}")
        singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Sum, "Potencial", "{0:n0}")
        ' Passes the market share where the other calls pass a format string, so the footer shows
        ' the chosen share under Cuota Real.
        singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Custom, "Cuota Real", frmSeleccionRedSimulacion.marketShare)
        ' Footer text such as "12 / 30", meaning rows at or above 1 and rows below 1.
        singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Custom, "Eficiencia", numConcesionesEficientes & " / " & numConcesionesNoEficientes)

        ' Without this, none of the summaries added above would be visible.
        grvEficienciaPV.OptionsView.ShowFooter = True

        Dim myWebDs2 As New DataSet
        Dim sql2 As New System.Text.StringBuilder

        SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Eficiencia" + Chr(13) + Chr(10) + "por Concesiones...")
        sql2.Append("SELECT cr.NOMBRE                            AS 'Nombre Concesión'," + Chr(13) + Chr(10))
        sql2.Append(" " + vbTab + vbTab + " zr.Nombre                            AS 'Nombre Zona'," + Chr(13) + Chr(10))
        sql2.Append("       efi.Ventas as 'Matr.'," + Chr(13) + Chr(10))
        sql2.Append("       efi.Mat_tot as 'Matr. Tot'," + Chr(13) + Chr(10))
        sql2.Append("       efi.Potencial as Potencial," + Chr(13) + Chr(10))
        sql2.Append("       efi.Cuota_Real as 'Cuota Real'," + Chr(13) + Chr(10))
        ' Same efficiency formula as the first query, but aggregated per zone and concession
        ' without the postal-code level.
        sql2.Append("       CONVERT(DECIMAL(10,2), efi.Ventas/NULLIF(efi.Potencial, 0)) as Eficiencia " + Chr(13) + Chr(10))
        sql2.Append("FROM   (SELECT idzona, idconcesion, " + Chr(13) + Chr(10))
        sql2.Append("               CONVERT(NUMERIC(10,0),Sum(VtasPropias))                   AS Ventas, " + Chr(13) + Chr(10))
        sql2.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales) * " + frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") + "/100 )                    AS Potencial, " + Chr(13) + Chr(10))
        sql2.Append("               CONVERT(NUMERIC(10,0),Sum(potTotales))                    AS Mat_tot, " + Chr(13) + Chr(10))
        sql2.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0) * 100) AS Cuota_Real " + Chr(13) + Chr(10))
        sql2.Append("        FROM   " + UserInfo.bbddVentas + ".dbo.PV_VENTAS_Potencial_cuotas " + Chr(13) + Chr(10))
        sql2.Append("        WHERE  ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' and Seleccion='Base' " + Chr(13) + Chr(10))
        If frmSeleccionRedSimulacion.sqlCpost <> "" Then
            sql2.Append("    AND CP_CONCE in (" + frmSeleccionRedSimulacion.sqlCpost + ") ")
        End If
        sql2.Append("        GROUP  BY idzona, idconcesion) efi, " + Chr(13) + Chr(10))
        ' DISTINCT leaves one row per user, zone and concession. Otherwise each concession would
        ' repeat once for every sales point it owns and inflate the grid and its totals.
        sql2.Append("       (select distinct id_usuario, idzona, idconcesion from [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp]) pv, " + Chr(13) + Chr(10))

        sql2.Append("   " + vbTab + " [" + UserInfo.DataBase + "].[dbo].Concesion_Redes_7 cr, " + Chr(13) + Chr(10))
        sql2.Append("   " + vbTab + " [" + UserInfo.DataBase + "].[dbo].Zona_Redes_7 zr " + Chr(13) + Chr(10))

        sql2.Append("WHERE  pv.ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' " + Chr(13) + Chr(10))
        sql2.Append(" " + vbTab + "     AND cr.IDZONA = pv.IDZONA ")

        ' The zone table is joined on network and zone to supply the zone name.
        sql2.Append("       AND cr.ID_RED= zr.id_red ")
        sql2.Append("       AND cr.idzona = zr.idzona ")


        sql2.Append("       AND cr.IDCONCESION = pv.IDCONCESION ")
        sql2.Append("       AND cr.idzona = efi.idzona ")
        sql2.Append("       AND cr.IDCONCESION =efi.IDCONCESION ")
        sql2.Append("       AND cr.ID_RED= " & frmSeleccionRedSimulacion.id_red)
        ' Ordered by the full expression, most efficient concessions first, the reverse of the
        ' sales-point grid.
        sql2.Append("       Order by CONVERT(DECIMAL(10, 2), efi.Ventas / NULLIF(efi.Potencial, 0)) desc")

        myWebDs2 = PELRAVEL_Base.WebDs.MyReader(sql2.ToString, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
        Dim t2 As DataTable = myWebDs2.Tables("Table")
        cargarDataGridDesdeDataTable(t2, grcEficienciaConcesion, grvEficienciaConcesion, False, Nothing)


        With grvEficienciaConcesion

            .OptionsView.ShowViewCaption = True
            .ViewCaption = "Eficiencia por Concesión"
            .Columns("Matr.").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            .Columns("Matr.").DisplayFormat.FormatString = "{0:n0}"
            .Columns("Matr. Tot").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            .Columns("Matr. Tot").DisplayFormat.FormatString = "{0:n0}"


            ' Same filters as for the first grid, with the same exclusion of NULL rows.
            numPVeficientes = t2.Select("Eficiencia >= 1").Length
            numPVNoEficientes = t2.Select("Eficiencia < 1").Length

        End With
        singleTotalSummary(grvEficienciaConcesion, DevExpress.Data.SummaryItemType.Count, "Nombre Concesión", "{0:n0} Concesiones")
        singleTotalSummary(grvEficienciaConcesion, DevExpress.Data.SummaryItemType.Sum, "Matr.", "{0:n0}")
        singleTotalSummary(grvEficienciaConcesion, DevExpress.Data.SummaryItemType.Sum, "Matr. Tot", "{0:n0}")
        singleTotalSummary(grvEficienciaConcesion, DevExpress.Data.SummaryItemType.Sum, "Potencial", "{0:n0}")
        singleTotalSummary(grvEficienciaConcesion, DevExpress.Data.SummaryItemType.Custom, "Cuota Real", frmSeleccionRedSimulacion.marketShare)
        ' Uses the counts computed just above; the recount below does not change this footer text.
        singleTotalSummary(grvEficienciaConcesion, DevExpress.Data.SummaryItemType.Custom, "Eficiencia", numPVeficientes & " / " & numPVNoEficientes)

        numPVeficientes = t2.Select("Eficiencia >= 1").Length
        numPVNoEficientes = t2.Select("Eficiencia < 1").Length

        grvEficienciaConcesion.OptionsView.ShowFooter = True

        ' Both DataSets are disposed once their tables have been loaded into the grids.
        myWebDs1.Dispose()
        myWebDs2.Dispose()

    End Sub



    ''' <summary>
    ''' Ignores the double-click when the first operation option is selected or no row is selected.
    ''' Otherwise it brings the map control forward.
    ''' </summary>
    Private Sub grdEficienciaPV_DoubleClick(sender As Object, e As EventArgs) Handles grcEficienciaPV.DoubleClick

        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 0 Then
            Return
        End If

        With grvEficienciaPV

            If .GetSelectedRows().Length = 0 Then
                Return
            End If
            ' Reads the hidden ids from the first selected row. The string is converted implicitly
            ' to Integer, so a non-numeric value would throw.
            Dim id_zona As Integer = .GetDataRow(.GetSelectedRows()(0))("Zona").ToString
            Dim id_Concesion As Integer = .GetDataRow(.GetSelectedRows()(0))("Concesión").ToString
            Dim id_pv As Integer = .GetDataRow(.GetSelectedRows()(0))("Punto de Venta").ToString

        End With

        ' Looks up the tab captioned "Análisis" in frmAnalisisRed's tabbed view. DirectCast throws
        ' if that control is not a UserC_MapaEficiencia.
        DirectCast(DocManagerBase.getUserControlFromTabbedView(frmAnalisisRed.TabbedView, "Análisis"), UserC_MapaEficiencia).Focus()


    End Sub

End Class
