Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports PELRAVEL_Base

Public Class UserC_gridEficienciaPV
    ''' <summary>
    ''' Holds the number of rows in the point-of-sale grid whose Eficiencia is at least 1. The value
    ''' is filled in the Load handler and shown in the Eficiencia footer of that grid.
    ''' </summary>
    Private Property numConcesionesEficienctes As Double
    Private Property numConcesionesNoEficienctes As Double
    ''' <summary>
    ''' Holds the number of rows in the concession grid whose Eficiencia is below 1. Its pair below
    ''' holds the count at or above 1. Both are filled in the Load handler after the second query
    ''' has run.
    ''' </summary>
    Private Property numPVNoEficienctes As Double
    Private Property numPVeficienctes As Double

    ''' <summary>
    ''' Builds two grids in sequence, each from its own query. The first query gives one row per
    ''' point of sale. The second gives one row per concession and zone pair. After each grid is
    ''' loaded, the handler hides key columns and adds footer totals.
    ''' </summary>
    Private Sub UserC_gridEficienciaPV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim dsQuery As New DataSet
        Dim sb As New Text.StringBuilder

        ' Updates the text of the wait form so the user can see which of the two grids is being
        ' built.
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Eficiencia" & vbCrLf & "por Punto de Venta...")

        ' Derived table efi totals sales and potential per postal code for the current user's
        ' 'Base' selection. Each point of sale joined on pv.CP takes the figures of its postal
        ' code, so points of sale that share a postal code show the same values.
        sb.Append("SELECT pv.Nombre as Nombre," & vbCrLf)
        sb.Append(" 		 cr.NOMBRE AS 'Nombre Conc.'," & vbCrLf)
        sb.Append("       efi.Ventas as Ventas," & vbCrLf)
        sb.Append("       efi.Potencial as Potencial," & vbCrLf)
        sb.Append("       efi.Eficiencia as Eficiencia, " & vbCrLf)
        sb.Append("       pv.Provincia as Provincia," & vbCrLf)
        sb.Append("       pv.Municipio as Municipio," & vbCrLf)
        sb.Append("       pv.CP as 'Código Postal'," & vbCrLf)
        sb.Append("       pv.Direccion as Dirección," & vbCrLf)
        sb.Append("       pv.IDZONA as Zona," & vbCrLf)
        sb.Append("       pv.IDCONCESION as Concesión," & vbCrLf)
        sb.Append("       pv.IDPV as 'Punto de Venta' " & vbCrLf)
        sb.Append("FROM   (SELECT CP_CONCE, " & vbCrLf)
        sb.Append("               Sum(VtasPropias)                   AS Ventas, " & vbCrLf)
        sb.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales))                    AS Potencial, " & vbCrLf)
        ' NULLIF turns a zero potential total into NULL, so the division yields NULL instead of
        ' raising an error. For example, 120 sales over 100 potential gives 1.20, while 50 over 0
        ' gives NULL.
        sb.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0)) AS Eficiencia " & vbCrLf)
        sb.Append("        FROM   " & UserInfo.bbddVentas & ".dbo.PV_VENTAS_Potencial " & vbCrLf)
        sb.Append("        WHERE  ID_USUARIO = '" & Replace(UserInfo.IdUser, "'", "''") & "' and Seleccion='Base' " & vbCrLf)
        ' An empty sqlCpost leaves every postal code in scope. Otherwise its text is placed
        ' verbatim inside IN (...), so it must already be a valid SQL value list.
        If frmSeleccionRedSimulacion.sqlCpost <> "" Then

            sb.Append("    AND CP_CONCE in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")

        End If
        sb.Append("        GROUP  BY CP_CONCE) efi, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] pv, " & vbCrLf)
        sb.Append("   	 [" & UserInfo.DataBase & "].[dbo].Concesion_Redes_7 cr " & vbCrLf)
        sb.Append("WHERE  pv.ID_USUARIO = '" & Replace(UserInfo.IdUser, "'", "''") & "' " & vbCrLf)
        sb.Append("       AND efi.CP_CONCE = pv.CP ")
        sb.Append(" 	     AND cr.IDZONA = pv.IDZONA ")
        sb.Append("       AND cr.IDCONCESION = pv.IDCONCESION ")
        ' id_red is appended without quotes, so it must be numeric text. This condition limits the
        ' concessions to the network chosen on the selection form.
        sb.Append("       AND cr.ID_RED= " & frmSeleccionRedSimulacion.id_red)
        sb.Append("       Order by eficiencia desc")

        ' The rows are read from the table named "Table" in the returned DataSet, which is the
        ' name passed in this call.
        dsQuery = WebDs.MyReader(sb.ToString, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
        Dim dtQuery As DataTable = dsQuery.Tables("Table")

        cargarDataGridDesdeDataTable(dtQuery, grcEficienciaPV, grvEficienciaPV, False, Nothing)
        With grvEficienciaPV
            .OptionsView.ShowViewCaption = True
            .ViewCaption = "Eficiencia por Punto de Venta"
        End With
        ' The key columns are only hidden, not removed. The double-click handler still reads them
        ' from the underlying data row.
        grvEficienciaPV.Columns("Zona").Visible = False
        grvEficienciaPV.Columns("Concesión").Visible = False
        grvEficienciaPV.Columns("Punto de Venta").Visible = False

        ' Select counts the point-of-sale rows that are efficient and those that are not. Rows
        ' with a NULL Eficiencia match neither filter, so the two counts can add up to less than
        ' the row count.
        numConcesionesEficienctes = dtQuery.Select("Eficiencia >= 1").Count
        numConcesionesNoEficienctes = dtQuery.Select("Eficiencia < 1").Count

        singleTotalSummary(grvEficienciaPV, SummaryItemType.Count, "Nombre", "{0:n0} Puntos de Venta")
        singleTotalSummary(grvEficienciaPV, SummaryItemType.Sum, "Ventas", "{0:n0}")
        singleTotalSummary(grvEficienciaPV, SummaryItemType.Sum, "Potencial", "{0:n0}")
        ' The counts are placed into the footer text once, at load, as in "12 / 30". The text
        ' therefore describes the full result, not any later filtering.
        singleTotalSummary(grvEficienciaPV, SummaryItemType.Custom, "Eficiencia", numConcesionesEficienctes & " / " & numConcesionesNoEficienctes)

        grvEficienciaPV.OptionsView.ShowFooter = True

        Dim dsQuery2 As New DataSet
        sb = New Text.StringBuilder

        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Generando grid de Eficiencia" & vbCrLf & "por Concesiones...")

        sb.Append("SELECT cr.NOMBRE                            AS 'Nombre Concesión'," & vbCrLf)
        sb.Append(" 		 zr.Nombre                            AS 'Nombre Zona'," & vbCrLf)
        sb.Append("       sum(efi.Ventas) as Ventas," & vbCrLf)
        sb.Append("       sum(efi.Potencial) as Potencial," & vbCrLf)
        ' The ratio is computed from the summed totals of each concession, not averaged from the
        ' per-postal-code ratios. The efi figures are summed once for each matching point-of-sale
        ' row.
        sb.Append("       CONVERT(DECIMAL(10,2),sum(efi.Ventas)/NULLIF(sum(efi.Potencial), 0)) as Eficiencia " & vbCrLf)
        sb.Append("FROM   (SELECT CP_CONCE, " & vbCrLf)
        sb.Append("               Sum(VtasPropias)                   AS Ventas, " & vbCrLf)
        sb.Append("               CONVERT(DECIMAL(10,2),Sum(potTotales))                    AS Potencial, " & vbCrLf)
        sb.Append("               CONVERT(DECIMAL(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0)) AS Eficiencia " & vbCrLf)
        sb.Append("        FROM   " & UserInfo.bbddVentas & ".dbo.PV_VENTAS_Potencial " & vbCrLf)
        sb.Append("        WHERE  ID_USUARIO = '" & Replace(UserInfo.IdUser, "'", "''") & "' and Seleccion='Base' " & vbCrLf)
        If frmSeleccionRedSimulacion.sqlCpost <> "" Then

            sb.Append("    AND CP_CONCE in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")

        End If
        sb.Append("        GROUP  BY CP_CONCE) efi, " & vbCrLf)
        sb.Append("       [" & UserInfo.bbddVentas & "].[dbo].[puntosventa_Redes_dr_tmp] pv, " & vbCrLf)
        sb.Append("   	 [" & UserInfo.DataBase & "].[dbo].Concesion_Redes_7 cr, " & vbCrLf)
        sb.Append("   	 [" & UserInfo.DataBase & "].[dbo].Zona_Redes_7 zr " & vbCrLf)
        sb.Append("WHERE  pv.ID_USUARIO = '" & Replace(UserInfo.IdUser, "'", "''") & "' " & vbCrLf)
        sb.Append("       AND efi.CP_CONCE = pv.CP ")
        sb.Append(" 	     AND cr.IDZONA = pv.IDZONA ")
        sb.Append("       AND cr.ID_RED= zr.id_red ")
        sb.Append("       AND cr.idzona = zr.idzona ")
        sb.Append("       AND cr.IDCONCESION = pv.IDCONCESION ")
        sb.Append("       AND cr.ID_RED= " & frmSeleccionRedSimulacion.id_red)
        sb.Append("       GROUP BY cr.NOMBRE, zr.Nombre")
        ' The ORDER BY repeats the ratio expression so concessions are sorted by their overall
        ' efficiency. In a descending order, SQL Server places NULL ratios last.
        sb.Append("       Order by sum(efi.Ventas)/NULLIF(sum(efi.Potencial), 0) desc")

        dsQuery2 = WebDs.MyReader(sb.ToString, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
        dtQuery = dsQuery2.Tables("Table")

        cargarDataGridDesdeDataTable(dtQuery, grcEficienciaConcesion, grvEficienciaConcesion, False, Nothing)
        With grvEficienciaConcesion
            .OptionsView.ShowViewCaption = True
            .ViewCaption = "Eficiencia por Concesión"
        End With

        ' At this point dtQuery holds the concession rows, so these counts refer to concessions.
        numPVeficienctes = dtQuery.Select("Eficiencia >= 1").Count
        numPVNoEficienctes = dtQuery.Select("Eficiencia < 1").Count

        singleTotalSummary(grvEficienciaConcesion, SummaryItemType.Count, "Nombre Concesión", "{0:n0} Concesiones")
        singleTotalSummary(grvEficienciaConcesion, SummaryItemType.Sum, "Ventas", "{0:n0}")
        singleTotalSummary(grvEficienciaConcesion, SummaryItemType.Sum, "Potencial", "{0:n0}")
        singleTotalSummary(grvEficienciaConcesion, SummaryItemType.Custom, "Eficiencia", numPVeficienctes & " / " & numPVNoEficienctes)

        numPVeficienctes = dtQuery.Select("Eficiencia >= 1").Count
        numPVNoEficienctes = dtQuery.Select("Eficiencia < 1").Count

        grvEficienciaConcesion.OptionsView.ShowFooter = True

        dsQuery.Dispose()
        dsQuery2.Dispose()

    End Sub

    ''' <summary>
    ''' A double-click uses only the first selected row and does nothing when no row is selected.
    ''' The hidden Zona, Concesión and Punto de Venta values must convert to integers. The handler
    ''' then fetches the "Mapa" control from the analysis form's tabbed view and gives it focus.
    ''' </summary>
    Private Sub grdEficienciaPV_DoubleClick(sender As Object, e As EventArgs) Handles grcEficienciaPV.DoubleClick

        With grvEficienciaPV

            If .GetSelectedRows().Length = 0 Then Exit Sub
            ' CInt is applied to the text of each cell, so an empty or non-numeric value raises an
            ' exception here.
            Dim IdZona As Integer = CInt(.GetDataRow(.GetSelectedRows(0))("Zona").ToString)
            Dim IdConcesion As Integer = CInt(.GetDataRow(.GetSelectedRows(0))("Concesión").ToString)
            Dim IdPV As Integer = CInt(.GetDataRow(.GetSelectedRows(0))("Punto de Venta").ToString)
            Dim usc As UserC_MapaEficiencia = getUserControlFromTabbedView(frmAnalisisRed.TabbedView, "Mapa")

            usc.Focus()

        End With

    End Sub

End Class
