Imports System.Text
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' User control with two grids of sales-point efficiency. The upper grid shows the base network.
''' The lower grid shows either the simulated network or a study of postal codes for new sales
''' points, depending on the operation chosen in frmSeleccionRedSimulacion. Double-clicking a row
''' drives the "Análisis" map tab.
''' </summary>
Public Class UserC_GridEficienciaPVSimulacionCuota

    ''' <summary>
    ''' Count of rows with Eficiencia below 1. It is shared by both grids and overwritten for the
    ''' simulation grid only after the base grid's footer text has been built from it.
    ''' </summary>
    Private Property numPVNoEficientes As Double
    ''' <summary>
    ''' Count of rows with Eficiencia of 1 or more. It is recomputed per grid in the same way as
    ''' numPVNoEficientes.
    ''' </summary>
    Private Property numPVeficientes As Double

    ''' <summary>
    ''' Runs three queries. It always loads the base network into grdEficienciaPV. Then it fills
    ''' grdEficienciaPVSimulacion either with the simulated network (operation index 2) or with the
    ''' new-sales-point study (any other index). Every query is scoped to the current user's rows.
    ''' </summary>
    Private Sub UserC_gridEficienciaPV_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim ds As New DataSet
        Dim strSQL As New StringBuilder
        Dim dt As DataTable

        strSQL.Append("SELECT pv.Nombre as Nombre," + vbCrLf)
        strSQL.Append(" " + vbTab + vbTab + " cr.NOMBRE AS 'Nombre Conc.'," + vbCrLf)
        strSQL.Append("       efi.Ventas as 'Matr.'," + vbCrLf)
        strSQL.Append("       efi.Mat_tot as 'Matr. Tot'," + vbCrLf)
        strSQL.Append("       efi.Potencial as Potencial," + vbCrLf)
        strSQL.Append("       efi.Cuota_Real as 'Cuota Real'," + vbCrLf)
        ' Eficiencia is sales over expected potential. With Ventas 150 and Potencial 125.00 it is
        ' 1.20. A zero potential gives NULL rather than a divide-by-zero error.
        strSQL.Append("       CONVERT(NUMERIC(10, 2), efi.Ventas/NULLIF(efi.potencial, 0)) AS Eficiencia, " + vbCrLf)
        strSQL.Append("       pv.Provincia as Provincia," + vbCrLf)
        strSQL.Append("       pv.Municipio as Municipio," + vbCrLf)
        strSQL.Append("       pv.CP as 'Código Postal'," + vbCrLf)
        strSQL.Append("       pv.Direccion as Dirección," + vbCrLf)
        strSQL.Append("       pv.IDZONA as Zona," + vbCrLf)
        strSQL.Append("       pv.IDCONCESION as Concesión," + vbCrLf)
        strSQL.Append("       pv.IDPV as 'Punto de Venta' " + vbCrLf)
        ' The inner query aggregates one row per zone, concession, sales point and postal code
        ' from the per-user sales and potential table.
        strSQL.Append("FROM   (SELECT idzona, idconcesion, idpv, CP_CONCE, " + vbCrLf)
        strSQL.Append("               CONVERT(NUMERIC(10,0),Sum(VtasPropias))                   AS Ventas, " + vbCrLf)
        ' Potencial is total market scaled by the target market share. For example, potTotales
        ' 1000 with marketShare 12.5 gives 125.00. The comma is replaced by a dot so that a
        ' decimal-comma culture such as "12,5" still yields a valid SQL literal.
        strSQL.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales) * " + frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") + "/100)  AS Potencial, " + vbCrLf)
        strSQL.Append("               CONVERT(NUMERIC(10,0),Sum(potTotales))                    AS Mat_tot, " + vbCrLf)
        ' Cuota_Real is actual share as a percentage. Sales 150 over total 1000 gives 15.00.
        ' NULLIF turns a zero total into NULL instead of an error.
        strSQL.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0) * 100  ) AS Cuota_Real " + vbCrLf)
        strSQL.Append("        FROM   " + UserInfo.bbddVentas + ".dbo.PV_VENTAS_Potencial_cuotas " + vbCrLf)
        ' Seleccion='Base' restricts this query to the base network rows. The simulation query
        ' below uses 'Simulacion' on the same table. The user id has its quotes doubled so it
        ' stays inside the string literal.
        strSQL.Append("        WHERE  ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' and Seleccion='Base' " + vbCrLf)
        ' An empty sqlCpost means no postal-code filter. Otherwise its text is placed verbatim
        ' inside IN (...), so it must already be a comma-separated list of SQL values.
        If Not frmSeleccionRedSimulacion.sqlCpost = "" Then
            strSQL.Append("    AND CP_CONCE in (" + frmSeleccionRedSimulacion.sqlCpost + ") ")
        End If

        strSQL.Append("        GROUP  BY idzona, idconcesion, idpv, CP_CONCE) efi, " + vbCrLf)
        ' The base network joins the shared sales-point and concession tables of UserInfo.DataBase
        ' and is restricted to the network id selected in frmSeleccionRedSimulacion.
        strSQL.Append("       [" + UserInfo.DataBase + "].[dbo].[puntosventa_Redes_7] pv, " + vbCrLf)
        strSQL.Append("   " + vbTab + " [" + UserInfo.DataBase + "].[dbo].Concesion_Redes_7 cr " + vbCrLf)
        strSQL.Append("       WHERE efi.CP_CONCE = pv.CP ")
        strSQL.Append(" " + vbTab + "     AND cr.IDZONA = pv.IDZONA ")
        strSQL.Append("       AND cr.IDCONCESION = pv.IDCONCESION ")
        strSQL.Append("       AND efi.CP_CONCE = pv.CP ")
        strSQL.Append(" " + vbTab + "     AND cr.IDZONA = efi.IDZONA ")
        strSQL.Append("       AND cr.IDCONCESION = efi.IDCONCESION ")
        strSQL.Append("       AND cr.ID_RED= " & frmSeleccionRedSimulacion.id_red & " AND cr.ID_RED=pv.ID_RED ")
        ' Ascending order puts the least efficient sales points first. In SQL Server, rows with
        ' NULL Eficiencia sort before all of them.
        strSQL.Append("       Order by eficiencia asc")


        ' The result is read back as the table named "Table", which is the name passed to MyReader
        ' here.
        ds = MyReader(strSQL.ToString, True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
        dt = ds.Tables("Table")


        ' The grid columns take their names from the SQL aliases. The column lookups below by
        ' "Matr.", "Matr. Tot" and "Cuota Real" depend on those aliases staying unchanged.
        cargarDataGridDesdeDataTable(dt, Me.grdEficienciaPV, Me.grvEficienciaPV, False, Nothing)

        With grvEficienciaPV
            .OptionsView.ShowViewCaption = True


            ' The caption combines the chosen network name with the filter description from the
            ' selection form.
            .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
            .OptionsView.ShowFooter = True

            .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.False
            ' The sales columns are shown as whole numbers with group separators.
            grvEficienciaPV.Columns("Matr.").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            grvEficienciaPV.Columns("Matr.").DisplayFormat.FormatString = "{0:n0}"

            grvEficienciaPV.Columns("Matr. Tot").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            grvEficienciaPV.Columns("Matr. Tot").DisplayFormat.FormatString = "{0:n0}"

            ' DataTable.Select comparisons are false for NULL. Rows with zero potential therefore
            ' fall into neither count, so the two counts can sum to less than the row count.
            numPVeficientes = dt.Select("Eficiencia >= 1").Length
            numPVNoEficientes = dt.Select("Eficiencia < 1").Length

            ' Footer totals: a row count on Nombre and sums of sales, total market and potential.
            singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Count, "Nombre", "{0:n0} Puntos de Venta")
            singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Sum, "Matr.", "{0:n0}")
            singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Sum, "Matr. Tot", "{0:n0}")
            singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Sum, "Potencial", "{0:n0}")
            ' The Cuota Real footer shows the target market share. The Eficiencia footer shows the
            ' counts as "efficient / not efficient", for example "12 / 30".
            singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Custom, "Cuota Real", frmSeleccionRedSimulacion.marketShare)
            singleTotalSummary(grvEficienciaPV, DevExpress.Data.SummaryItemType.Custom, "Eficiencia", numPVeficientes & " / " & numPVNoEficientes)

        End With

        ' Index 2 of rgOperacion compares against the simulated network. All other indexes fall to
        ' the new-sales-point study in the Else branch.
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then

            ' The builder is reused, so it must be cleared before the second query is composed.
            strSQL.Clear()

            strSQL.Append("SELECT pv.Nombre as Nombre," + vbCrLf)
            strSQL.Append(" " + vbTab + vbTab + " cr.NOMBRE AS 'Nombre Conc.'," + vbCrLf)
            strSQL.Append("       efi.Ventas as 'Matr.'," + vbCrLf)
            strSQL.Append("       efi.Mat_tot as 'Matr. Tot'," + vbCrLf)
            strSQL.Append("       efi.Potencial as Potencial," + vbCrLf)
            strSQL.Append("       efi.Cuota_Real as 'Cuota Real'," + vbCrLf)
            strSQL.Append("       CONVERT(NUMERIC(10, 2), efi.Ventas/NULLIF(efi.potencial, 0)) AS Eficiencia, " + vbCrLf)
            strSQL.Append("       pv.Provincia as Provincia," + vbCrLf)
            strSQL.Append("       pv.Municipio as Municipio," + vbCrLf)
            strSQL.Append("       pv.CP as 'Código Postal'," + vbCrLf)
            strSQL.Append("       pv.Direccion as Dirección," + vbCrLf)
            strSQL.Append("       pv.IDZONA as Zona," + vbCrLf)
            strSQL.Append("       pv.IDCONCESION as Concesión," + vbCrLf)
            strSQL.Append("       pv.IDPV as 'Punto de Venta' " + vbCrLf)
            strSQL.Append("FROM   (SELECT idzona, idconcesion, idpv, CP_CONCE, " + vbCrLf)
            strSQL.Append("               CONVERT(NUMERIC(10,0),Sum(VtasPropias))                   AS Ventas, " + vbCrLf)
            strSQL.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales) * " + frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") + "/100)  AS Potencial, " + vbCrLf)
            strSQL.Append("               CONVERT(NUMERIC(10,0),Sum(potTotales))                    AS Mat_tot, " + vbCrLf)
            strSQL.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0) * 100  ) AS Cuota_Real " + vbCrLf)
            strSQL.Append("        FROM   " + UserInfo.bbddVentas + ".dbo.PV_VENTAS_Potencial_cuotas " + vbCrLf)
            ' This query has the same shape as the base one, but over the 'Simulacion' rows.
            strSQL.Append("        WHERE  ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' and Seleccion='Simulacion' " + vbCrLf)
            If Not frmSeleccionRedSimulacion.sqlCpost = "" Then
                strSQL.Append("    AND CP_CONCE in (" + frmSeleccionRedSimulacion.sqlCpost + ") ")
            End If

            strSQL.Append("        GROUP  BY idzona, idconcesion, idpv, CP_CONCE) efi, " + vbCrLf)
            ' The simulated sales points come from a per-user table in the sales database instead
            ' of the shared network table. Hence the extra ID_USUARIO filter on pv below.
            strSQL.Append("       [" + UserInfo.bbddVentas + "].[dbo].[puntosventa_Redes_dr_tmp] pv, " + vbCrLf)
            strSQL.Append("   " + vbTab + " [" + UserInfo.DataBase + "].[dbo].Concesion_Redes_7 cr " + vbCrLf)
            strSQL.Append("WHERE  pv.ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' " + vbCrLf)
            strSQL.Append("       AND efi.CP_CONCE = pv.CP ")
            strSQL.Append(" " + vbTab + "     AND cr.IDZONA = pv.IDZONA ")
            strSQL.Append("       AND cr.IDCONCESION = pv.IDCONCESION ")
            strSQL.Append("       AND efi.CP_CONCE = pv.CP ")
            strSQL.Append(" " + vbTab + "     AND cr.IDZONA = efi.IDZONA ")
            strSQL.Append("       AND cr.IDCONCESION = efi.IDCONCESION ")
            ' The simulated network id comes from id_redSim. Unlike the base query, no ID_RED
            ' match is required between cr and pv.
            strSQL.Append("       AND cr.ID_RED= " & frmSeleccionRedSimulacion.id_redSim)
            strSQL.Append("       Order by eficiencia asc")

            Dim dtSim As DataTable
            ds = MyReader(strSQL.ToString, True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
            dtSim = ds.Tables("Table")

            cargarDataGridDesdeDataTable(dtSim, Me.grdEficienciaPVSimulacion, Me.grvEficienciaPVSimulacion, False, Nothing)

            ' The formatting and footer mirror the base grid, so the two grids can be compared
            ' column by column.
            With grvEficienciaPVSimulacion
                .OptionsView.ShowViewCaption = True


                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedesSim.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                .OptionsView.ShowFooter = True

                .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.False
                grvEficienciaPVSimulacion.Columns("Matr.").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                grvEficienciaPVSimulacion.Columns("Matr.").DisplayFormat.FormatString = "{0:n0}"

                grvEficienciaPVSimulacion.Columns("Matr. Tot").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                grvEficienciaPVSimulacion.Columns("Matr. Tot").DisplayFormat.FormatString = "{0:n0}"

                ' This overwrites the shared counters. The base grid's footer text was already
                ' built above, so it keeps its own values.
                numPVeficientes = dtSim.Select("Eficiencia >= 1").Length
                numPVNoEficientes = dtSim.Select("Eficiencia < 1").Length

                singleTotalSummary(grvEficienciaPVSimulacion, DevExpress.Data.SummaryItemType.Count, "Nombre", "{0:n0} Puntos de Venta")
                singleTotalSummary(grvEficienciaPVSimulacion, DevExpress.Data.SummaryItemType.Sum, "Matr.", "{0:n0}")
                singleTotalSummary(grvEficienciaPVSimulacion, DevExpress.Data.SummaryItemType.Sum, "Matr. Tot", "{0:n0}")
                singleTotalSummary(grvEficienciaPVSimulacion, DevExpress.Data.SummaryItemType.Sum, "Potencial", "{0:n0}")
                singleTotalSummary(grvEficienciaPVSimulacion, DevExpress.Data.SummaryItemType.Custom, "Cuota Real", frmSeleccionRedSimulacion.marketShare)
                singleTotalSummary(grvEficienciaPVSimulacion, DevExpress.Data.SummaryItemType.Custom, "Eficiencia", numPVeficientes & " / " & numPVNoEficientes)

            End With

        Else
            ' The new-sales-point study computes the expected potential per postal code of the
            ' simulated network and attaches zone, concession, sales point and province names.
            strSQL.Clear()


            ' The study rows are first collected into the temp table #result, then selected from
            ' it in the same batch, ordered by Potencial descending.
            strSQL.Append("SELECT  potenciales.[Código Postal], " + vbCrLf)
            strSQL.Append("              potenciales.Potencial, " + vbCrLf)
            strSQL.Append("              potenciales.Municipio, " + vbCrLf)
            strSQL.Append("              pdo.provincia AS Provincia, " + vbCrLf)
            strSQL.Append("              zr.NOMBRE     AS Zona, " + vbCrLf)
            strSQL.Append("              conc.Nombre   AS Concesion, " + vbCrLf)
            strSQL.Append("              pv.NOMBRE     AS 'Punto de Venta' " + vbCrLf)
            strSQL.Append("              into #result " + vbCrLf)
            ' DISTINCT with Max gives one zone, concession, sales point, municipality and province
            ' per postal code and potential pair. Where a postal code maps to several, the largest
            ' id is kept.
            strSQL.Append("FROM   (SELECT DISTINCT datos.[Código Postal], " + vbCrLf)
            strSQL.Append("                        datos.Potencial, " + vbCrLf)
            strSQL.Append("                        Max(nmuni)           AS Municipio, " + vbCrLf)
            strSQL.Append("                        Max(idprov)          AS Provincia, " + vbCrLf)
            strSQL.Append("                        Max(datos.idzona)    AS Zona, " + vbCrLf)
            strSQL.Append("                        Max(red.IDCONCESION) AS Concesion, " + vbCrLf)
            strSQL.Append("                        Max(datos.idpv)      AS 'Punto de Venta' " + vbCrLf)
            strSQL.Append("        FROM   [galvalia_2012].[dbo].[Red_Redes_7] red, " + vbCrLf)
            strSQL.Append("               (SELECT codpos                                                AS 'Código Postal', " + vbCrLf)
            ' Potential is weighted by each postal code's split percentage. For example, potencial
            ' 200 with split 50 contributes 100.00.
            strSQL.Append("                       CONVERT(DECIMAL(10, 2), Sum(potencial * split / 100)) AS Potencial, " + vbCrLf)
            strSQL.Append("                       id_red, " + vbCrLf)
            strSQL.Append("                       idzona, " + vbCrLf)
            strSQL.Append("                       idpv " + vbCrLf)
            strSQL.Append("                FROM   " + UserInfo.bbddVentas + ".[dbo].[PV_Simulacion], " + vbCrLf)
            strSQL.Append("                       (SELECT DISTINCT id_red, " + vbCrLf)
            strSQL.Append("                                        idzona, " + vbCrLf)
            strSQL.Append("                                        idconcesion, " + vbCrLf)
            strSQL.Append("                                        [galvalia_2012].dbo.Red_Redes_7.IDPV, " + vbCrLf)
            strSQL.Append("                                        cpost, " + vbCrLf)
            strSQL.Append("                                        split " + vbCrLf)
            strSQL.Append("                        FROM   [galvalia_2012].[dbo].[Red_Redes_7] " + vbCrLf)
            strSQL.Append("                        WHERE  [galvalia_2012].dbo.Red_Redes_7.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & ") red " + vbCrLf)
            ' Simulated sales are matched to the network by the sale's postal code, cp_venta, and
            ' scoped to the current user.
            strSQL.Append("                WHERE  red.CPOST = " + UserInfo.bbddVentas + ".dbo.PV_Simulacion.cp_venta " + vbCrLf)
            strSQL.Append("                       AND " + UserInfo.bbddVentas + ".dbo.PV_Simulacion.ID_USUARIO = '" + Replace(UserInfo.IdUser, "'", "''") + "' " + vbCrLf)
            strSQL.Append("                GROUP  BY codpos, " + vbCrLf)
            strSQL.Append("                          red.id_red, " + vbCrLf)
            strSQL.Append("                          idzona, " + vbCrLf)
            strSQL.Append("                          idpv) datos " + vbCrLf)
            strSQL.Append("        WHERE  datos.[Código Postal] = red.CPOST " + vbCrLf)
            strSQL.Append("               AND red.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & " " + vbCrLf)
            strSQL.Append("        GROUP  BY datos.[Código Postal], " + vbCrLf)
            strSQL.Append("                  datos.Potencial) potenciales, " + vbCrLf)
            strSQL.Append("       [galvalia_2012].[dbo].Zona_Redes_7 zr, " + vbCrLf)
            strSQL.Append("       [galvalia_2012].[dbo].concesion_redes_7 conc, " + vbCrLf)
            strSQL.Append("       [galvalia_2012].[dbo].puntosventa_redes_7 pv, " + vbCrLf)
            strSQL.Append("       [galvalia_2012].[dbo].ProvinciasDefaultOnline pdo " + vbCrLf)
            ' Every lookup table is tied to the simulated network id and to the zone, concession
            ' and sales point chosen in the potenciales subquery.
            strSQL.Append("WHERE  zr.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & " " + vbCrLf)
            strSQL.Append("       AND conc.ID_RED = zr.ID_RED " + vbCrLf)
            strSQL.Append("       AND pv.ID_RED = zr.ID_RED " + vbCrLf)
            strSQL.Append("       AND potenciales.Zona = zr.IDZONA " + vbCrLf)
            strSQL.Append("       AND zr.IDZONA = conc.IDZONA " + vbCrLf)
            strSQL.Append("       AND pv.IDZONA = zr.IDZONA " + vbCrLf)
            strSQL.Append("       AND potenciales.Concesion = conc.IDCONCESION " + vbCrLf)
            strSQL.Append("       AND pv.IDCONCESION = potenciales.Concesion " + vbCrLf)
            strSQL.Append("       AND pv.IDPV = potenciales.[Punto de Venta] " + vbCrLf)
            ' The province name is looked up by the id taken as Max(idprov) above.
            strSQL.Append("       AND pdo.IdProv = potenciales.Provincia " + vbCrLf)
            strSQL.Append("select res.*" + vbCrLf + "                                    from  #result res" + vbCrLf + "                                    ORDER  BY res.Potencial DESC " + vbCrLf)

            Dim dtEficienciaNewPv As DataTable
            ds = MyReader(strSQL.ToString, True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
            dtEficienciaNewPv = ds.Tables("Table")

            ' The study is loaded into the same lower grid used for the simulated network,
            ' replacing whatever columns it had before.
            cargarDataGridDesdeDataTable(dtEficienciaNewPv, Me.grdEficienciaPVSimulacion, Me.grvEficienciaPVSimulacion, False, Nothing)

            With grvEficienciaPVSimulacion
                .OptionsView.ShowViewCaption = True
                .ViewCaption = "Estudio nuevos Puntos de Venta en la zona seleccionada: " + frmSeleccionRedSimulacion.strFiltro
                ' No summaries are added in this branch, so the footer is hidden.
                .OptionsView.ShowFooter = False
                .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.False
            End With

        End If
    End Sub

    ''' <summary>
    ''' This is attached only to the lower grid. It greys out rows whose potential is below the
    ''' sales threshold typed in the selection form.
    ''' </summary>
    Private Sub GridView1_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) _
   Handles grvEficienciaPVSimulacion.RowStyle

        Dim View As GridView = CType(sender, GridView)

        ' Negative row handles belong to non-data rows, such as group rows, and are skipped.
        If e.RowHandle >= 0 Then
            ' The shading applies only when operation index 1 is selected, which is one of the
            ' cases that load the new-sales-point study with its Potencial column.
            If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 Then
                ' Both the cell's display text and the threshold text are converted with CDbl.
                ' Text that is not numeric in the current culture makes CDbl throw.
                If CDbl(View.GetRowCellDisplayText(e.RowHandle, View.Columns("Potencial"))) < CDbl(frmSeleccionRedSimulacion.txtUmbralVentas.Text) Then
                    e.Appearance.BackColor = Color.Gray
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' On double-click in the base grid, this reads the focused row's ids and clears the analysis
    ''' map.
    ''' </summary>
    Private Sub grdEficienciaPV_DoubleClick(sender As Object, e As EventArgs) Handles grdEficienciaPV.DoubleClick
        With grvEficienciaPV

            ' A focused handle with no data row, such as no row focused or a group row, ends the
            ' handler before any column is read.
            If grvEficienciaPV.GetDataRow(grvEficienciaPV.FocusedRowHandle) Is Nothing Then Exit Sub
            ' The cell text is converted implicitly to Integer, so a non-numeric value raises an
            ' InvalidCastException.
            Dim zona As Integer = grvEficienciaPV.GetDataRow(grvEficienciaPV.FocusedRowHandle)("Zona").ToString
            Dim concesion As Integer = grvEficienciaPV.GetDataRow(grvEficienciaPV.FocusedRowHandle)("Concesión").ToString
            Dim idPV As Integer = grvEficienciaPV.GetDataRow(grvEficienciaPV.FocusedRowHandle)("Punto de Venta").ToString
            Dim codposPV As Integer = grvEficienciaPV.GetDataRow(grvEficienciaPV.FocusedRowHandle)("Punto de Venta").ToString

            ' This looks up the "Análisis" tab of frmAnalisisRedSimulacionCuota. DirectCast throws
            ' if that tab's control is not a UserC_MapaAnalisisCP.
            Dim mapa As UserC_MapaAnalisisCP = DirectCast(DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacionCuota.TabbedView, "Análisis"), UserC_MapaAnalisisCP)
            mapa.Focus()
            mapa.limpiarMapa()


        End With

    End Sub

    ''' <summary>
    ''' On double-click in the lower grid, this shows on the map the postal codes whose sales are
    ''' attributed to the selected postal code, a pin on it, and its detail panel. It works in both
    ''' lower-grid modes, since each has a 'Código Postal' column.
    ''' </summary>
    Private Sub grdEficienciaPVSimulacion_DoubleClick(sender As Object, e As EventArgs) Handles grdEficienciaPVSimulacion.DoubleClick

        With grvEficienciaPVSimulacion

            If grvEficienciaPVSimulacion.GetDataRow(grvEficienciaPVSimulacion.FocusedRowHandle) Is Nothing Then Exit Sub
            ' The postal code is taken as text and is only quoted into SQL, so leading zeros are
            ' preserved.
            Dim cpost As String = grvEficienciaPVSimulacion.GetDataRow(grvEficienciaPVSimulacion.FocusedRowHandle)("Código Postal").ToString

            Dim mapa As UserC_MapaAnalisisCP = DirectCast(DocManagerBase.getUserControlFromTabbedView(frmAnalisisRedSimulacionCuota.TabbedView, "Análisis"), UserC_MapaAnalisisCP)
            mapa.Focus()

            ' The query returns the distinct sale postal codes recorded under the chosen codpos
            ' for this user. Quotes are doubled in both values to keep the literals intact.
            Dim cpsPVVentas As DataTable = MyReader(" Select distinct cp_venta from " + UserInfo.bbddVentas + ".dbo.PV_Simulacion where codpos='" + Replace(cpost, "'", "''") + "' and ID_USUARIO='" + Replace(UserInfo.IdUser, "'", "''") + "'", True, "YOUR_PASSWORD", "Table", UserInfo.DataBase).Tables(0)
            ' The map is cleared first so that highlights and pins from an earlier selection do
            ' not remain under the new ones.
            mapa.limpiarMapa()
            mapa.iluminarRadioDeConducción(cpsPVVentas)
            mapa.ponPushPin(cpost)
            ' The detail panel receives the period, channel, market filter and simulated network
            ' id chosen in the selection form, together with the postal code.
            mapa.mostrarDockPanel(cpost, frmSeleccionRedSimulacion.strDesdeCalculos, frmSeleccionRedSimulacion.strHastaCalculos, frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex, frmSeleccionRedSimulacion.mercadoDepuradoMarca, frmSeleccionRedSimulacion.id_redSim)

        End With

    End Sub
End Class
