Imports System.Text
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraMap
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports PELRAVEL.MapasCore

Public Class UserC_GridEficienciaPVSimulacion

    ''' <summary>
    ''' Fills both grids when the control loads. The upper grid always shows base efficiency per
    ''' point of sale for the network in frmSeleccionRedSimulacion.id_red. The lower grid depends on
    ''' rgOperacion: index 2 shows the same efficiency view for the simulated network, and any other
    ''' index lists the 50 postal codes with the highest simulated potential.
    ''' </summary>
    Private Sub UserC_gridEficienciaPV_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim ds As New DataSet
        Dim sb As New StringBuilder

        ' The first statement copies the points of sale of the selected network for the user's
        ' company into temp table #red1. It drops postal code '0', names containing OPEN POINT,
        ' and points whose concession has open_point = 1. The second statement totals sales and
        ' potential per postal code for this user's 'Base' selection and joins them to #red1 on
        ' CP, so points of sale sharing a postal code show the same totals. Efficiency is sales
        ' over potential, so 150 and 200 give 0.75; NULLIF makes a zero potential return NULL
        ' instead of a division error.
        sb.Append("SELECT distinct pv.* " & vbNewLine & _
                  " INTO #red1 " & vbNewLine & _
                  "        FROM   [galvalia_2012].[dbo].[puntosventa_Redes_7] pv, " & vbNewLine & _
                  "               [galvalia_2012].[dbo].[Concesion_Redes_7] con " & vbNewLine & _
                  "        WHERE  pv.empresa = '" & Replace(Declaraciones.UserInfo.Empresa, "'", "''") & "'" & vbNewLine & _
                  "               AND pv.id_red = " & frmSeleccionRedSimulacion.id_red & vbNewLine & _
                  "               AND pv.CP <> '0' " & vbNewLine & _
                  "               AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbNewLine & _
                  "               AND con.open_point <> 1 " & vbNewLine & _
                  "               AND con.empresa = '" & Replace(Declaraciones.UserInfo.Empresa, "'", "''") & "'" & vbNewLine & _
                  "               AND con.id_red = " & frmSeleccionRedSimulacion.id_red & vbNewLine & _
                  "               AND con.idconcesion = pv.idconcesion " & vbNewLine & _
                  "SELECT pv.Nombre as Nombre," & vbNewLine & _
                  "       efi.Ventas as 'Ventas Reales'," & vbNewLine & _
                  "       efi.Potencial as 'Potencial Real'," & vbNewLine & _
                  "       efi.Eficiencia as Eficiencia, " & vbNewLine & _
                  "       pv.Provincia as Provincia," & vbNewLine & _
                  "       pv.Municipio as Municipio," & vbNewLine & _
                  "       pv.CP as 'Código Postal'," & vbNewLine & _
                  "       pv.Direccion as Dirección," & vbNewLine & _
                  "       pv.IDZONA as Zona," & vbNewLine & _
                  "       pv.IDCONCESION as Concesión," & vbNewLine & _
                  "       pv.IDPV as 'Punto de Venta' " & vbNewLine & _
                  "FROM   (SELECT CP_CONCE, " & vbNewLine & _
                  "               Sum(VtasPropias)                   AS Ventas, " & vbNewLine & _
                  "               CONVERT(DECIMAL(10,2),Sum(potTotales))                    AS Potencial, " & vbNewLine & _
                  "               CONVERT(DECIMAL(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0)) AS Eficiencia " & vbNewLine & _
                  "        FROM   " & Declaraciones.UserInfo.bbddVentas & ".dbo.PV_VENTAS_Potencial " & vbNewLine & _
                  "        WHERE  ID_USUARIO = '" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='Base' " & vbNewLine)
        ' An empty sqlCpost means no postal-code filter. Otherwise the text is placed unchanged
        ' inside IN (...), so it must already be a comma-separated list of valid SQL values.
        If frmSeleccionRedSimulacion.sqlCpost <> "" Then
            sb.Append("    AND CP_CONCE in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
        End If
        ' Closes the aggregated derived table efi and joins each postal-code total to every point
        ' of sale in #red1 with that CP.
        sb.Append("        GROUP  BY CP_CONCE) efi, " & vbNewLine & _
                  "       #red1 pv " & vbNewLine & _
                  "WHERE  efi.CP_CONCE = pv.CP ")
        ' Ascending order puts the least efficient points of sale first; in SQL Server, NULL
        ' efficiencies from zero potential sort ahead of them.
        sb.Append("       Order by eficiencia asc")


        ' Runs the batch through MyReader against UserInfo.DataBase and binds the result table
        ' named "Table" to the base grid and its view.
        cargarDataGridDesdeDataTable(MyReader(sb.ToString, True, "<password>", "Table", Declaraciones.UserInfo.DataBase).Tables("Table"), grdEficienciaPV, grvEficienciaPV, False, Nothing)

        With grvEficienciaPV
            .OptionsView.ShowViewCaption = True
            ' The caption shows the chosen network from cmbRedes and the filter description from
            ' the selection form, so the user can tell which data is loaded.
            .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedes.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
            .OptionsView.ShowFooter = True
            .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.False
        End With


        ' The sum footers take their column names from the SQL aliases above, so renaming an alias
        ' means changing these strings too.
        singleTotalSummary(grvEficienciaPV, SummaryItemType.Sum, "Ventas Reales", "{0:n0}")
        singleTotalSummary(grvEficienciaPV, SummaryItemType.Sum, "Potencial Real", "{0:n0}")
        ' Eficiencia is averaged row by row, not recomputed from the totals. For example, rows of
        ' 100/200 (0.50) and 300/300 (1.00) average 0.75, while 400/500 would give 0.80.
        singleTotalSummary(grvEficienciaPV, SummaryItemType.Average, "Eficiencia", "{0:0.00}")

        ' Option 2 compares the base network with the simulated one. Every other option falls
        ' through to the new-point-of-sale study in the Else branch.
        If frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 2 Then

            ' The same builder is reused, so it must be cleared first or the base query would be
            ' sent again in front of the new one.
            sb.Clear()

            ' Mirrors the base query but uses id_redSim and seleccion = 'Simulacion' and rounds
            ' sales to whole units. The sales and efficiency columns are renamed, while potential
            ' keeps the alias 'Potencial Real'. The temp table is named #red2.
            sb.Append("SELECT distinct pv.* " & vbNewLine & _
                    " INTO #red2 " & vbNewLine & _
                    "        FROM   [galvalia_2012].[dbo].[puntosventa_Redes_7] pv, " & vbNewLine & _
                    "               [galvalia_2012].[dbo].[Concesion_Redes_7] con " & vbNewLine & _
                    "        WHERE  pv.empresa = '" & Replace(Declaraciones.UserInfo.Empresa, "'", "''") & "'" & vbNewLine & _
                    "               AND pv.id_red = " & frmSeleccionRedSimulacion.id_redSim & vbNewLine & _
                    "               AND pv.CP <> '0' " & vbNewLine & _
                    "               AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbNewLine & _
                    "               AND con.open_point <> 1 " & vbNewLine & _
                    "               AND con.empresa = '" & Replace(Declaraciones.UserInfo.Empresa, "'", "''") & "'" & vbNewLine & _
                    "               AND con.id_red = " & frmSeleccionRedSimulacion.id_redSim & vbNewLine & _
                    "               AND con.idconcesion = pv.idconcesion " & vbNewLine & _
                    "SELECT pv.Nombre as Nombre," & vbNewLine & _
                    "       efi.Ventas as 'Ventas Simuladas'," & vbNewLine & _
                    "       efi.Potencial as 'Potencial Real'," & vbNewLine & _
                    "       efi.Eficiencia as 'Eficiencia Simulada', " & vbNewLine & _
                    "       pv.Provincia as Provincia," & vbNewLine & _
                    "       pv.Municipio as Municipio," & vbNewLine & _
                    "       pv.CP as 'Código Postal'," & vbNewLine & _
                    "       pv.Direccion as Dirección," & vbNewLine & _
                    "       pv.IDZONA as Zona," & vbNewLine & _
                    "       pv.IDCONCESION as Concesión," & vbNewLine & _
                    "       pv.IDPV as 'Punto de Venta' " & vbNewLine & _
                    "FROM   (SELECT CP_CONCE, " & vbNewLine & _
                    "               Round(Sum(VtasPropias),0)                  AS Ventas, " & vbNewLine & _
                    "               CONVERT(DECIMAL(10,2),Sum(potTotales))                    AS Potencial, " & vbNewLine & _
                    "               CONVERT(DECIMAL(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0)) AS Eficiencia " & vbNewLine & _
                    "        FROM   " & Declaraciones.UserInfo.bbddVentas & ".dbo.PV_VENTAS_Potencial " & vbNewLine & _
                    "        WHERE  ID_USUARIO = '" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and seleccion='Simulacion' " & vbNewLine)
            ' Applies the same optional postal-code restriction as the base query, so both grids
            ' cover the same codes.
            If frmSeleccionRedSimulacion.sqlCpost <> "" Then
                sb.Append("    AND CP_CONCE in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
            End If
            sb.Append("        GROUP  BY CP_CONCE) efi, " & vbNewLine & _
                    "       #red2 pv " & vbNewLine & _
                    "WHERE  efi.CP_CONCE = pv.CP ")
            sb.Append("       Order by eficiencia asc")

            ' Binds the simulated result to the lower grid, whose view also carries the RowStyle
            ' handler below.
            cargarDataGridDesdeDataTable(MyReader(sb.ToString, True, "<password>", "Table", Declaraciones.UserInfo.DataBase).Tables("Table"), grdEficienciaPVSimulacion, grvEficienciaPVSimulacion, False, Nothing)
            With grvEficienciaPVSimulacion
                .OptionsView.ShowViewCaption = True
                ' Uses cmbRedesSim so the caption names the simulated network instead of the base
                ' one.
                .ViewCaption = "Red: " + frmSeleccionRedSimulacion.cmbRedesSim.EditValue + ", " + frmSeleccionRedSimulacion.strFiltro
                .OptionsView.ShowFooter = True

                .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.False
            End With

            ' These footer column names must match the simulation aliases ('Ventas Simuladas',
            ' 'Eficiencia Simulada') and not the base ones.
            singleTotalSummary(grvEficienciaPVSimulacion, SummaryItemType.Sum, "Ventas Simuladas", "{0:n0}")
            singleTotalSummary(grvEficienciaPVSimulacion, SummaryItemType.Sum, "Potencial Real", "{0:n0}")
            singleTotalSummary(grvEficienciaPVSimulacion, SummaryItemType.Average, "Eficiencia Simulada", "{0:0.00}")


        Else

            ' Clears the builder, which still holds the base query, before composing the study
            ' query.
            sb.Clear()
            ' The innermost subquery takes the rows of Red_Redes_7 for the simulated network,
            ' which link postal codes to zone, concession, point of sale and split. Joining it to
            ' this user's PV_Simulacion rows by postal code scales each potential by split
            ' percent, so 1000 with split 25 counts as 250. The next level groups by postal code
            ' and potential and takes MAX of municipality, province, zone, concession and point of
            ' sale, giving one row per pair. The outer join to the zone, concession, point-of-sale
            ' and province tables turns those ids into names. TOP 50 with descending potential
            ' keeps the largest postal codes.
            sb.Append("SELECT TOP 50 potenciales.[Código Postal], " & vbNewLine & _
                      "              potenciales.Potencial, " & vbNewLine & _
                      "              potenciales.Municipio, " & vbNewLine & _
                      "              pdo.provincia AS Provincia, " & vbNewLine & _
                      "              zr.NOMBRE     AS Zona, " & vbNewLine & _
                      "              conc.Nombre   AS Concesion, " & vbNewLine & _
                      "              pv.NOMBRE     AS 'Punto de Venta' " & vbNewLine & _
                      "FROM   (SELECT DISTINCT datos.[Código Postal], " & vbNewLine & _
                      "                        datos.Potencial, " & vbNewLine & _
                      "                        Max(nmuni)           AS Municipio, " & vbNewLine & _
                      "                        Max(idprov)          AS Provincia, " & vbNewLine & _
                      "                        Max(datos.idzona)    AS Zona, " & vbNewLine & _
                      "                        Max(red.IDCONCESION) AS Concesion, " & vbNewLine & _
                      "                        Max(datos.idpv)      AS 'Punto de Venta' " & vbNewLine & _
                      "        FROM   [galvalia_2012].[dbo].[Red_Redes_7] red, " & vbNewLine & _
                      "               (SELECT codpos                                                AS 'Código Postal', " & vbNewLine & _
                      "                       CONVERT(DECIMAL(10, 2), Sum(potencial * split / 100)) AS Potencial, " & vbNewLine & _
                      "                       id_red, " & vbNewLine & _
                      "                       idzona, " & vbNewLine & _
                      "                       idpv " & vbNewLine & _
                      "                FROM   " & Declaraciones.UserInfo.bbddVentas & ".[dbo].[PV_Simulacion], " & vbNewLine & _
                      "                       (SELECT DISTINCT id_red, " & vbNewLine & _
                      "                                        idzona, " & vbNewLine & _
                      "                                        idconcesion, " & vbNewLine & _
                      "                                        [galvalia_2012].dbo.Red_Redes_7.IDPV, " & vbNewLine & _
                      "                                        cpost, " & vbNewLine & _
                      "                                        split " & vbNewLine & _
                      "                        FROM   [galvalia_2012].[dbo].[Red_Redes_7] " & vbNewLine & _
                      "                        WHERE  [galvalia_2012].dbo.Red_Redes_7.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & ") red " & vbNewLine & _
                      "                WHERE  red.CPOST = " & Declaraciones.UserInfo.bbddVentas & ".dbo.PV_Simulacion.codpos " & vbNewLine & _
                      "                       AND " & Declaraciones.UserInfo.bbddVentas & ".dbo.PV_Simulacion.ID_USUARIO = '" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' " & vbNewLine & _
                      "                GROUP  BY codpos, " & vbNewLine & _
                      "                          red.id_red, " & vbNewLine & _
                      "                          idzona, " & vbNewLine & _
                      "                          idpv) datos " & vbNewLine & _
                      "        WHERE  datos.[Código Postal] = red.CPOST " & vbNewLine & _
                      "               AND red.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & " " & vbNewLine & _
                      "        GROUP  BY datos.[Código Postal], " & vbNewLine & _
                      "                  datos.Potencial) potenciales, " & vbNewLine & _
                      "       [galvalia_2012].[dbo].Zona_Redes_7 zr, " & vbNewLine & _
                      "       [galvalia_2012].[dbo].concesion_redes_7 conc, " & vbNewLine & _
                      "       [galvalia_2012].[dbo].puntosventa_redes_7 pv, " & vbNewLine & _
                      "       [galvalia_2012].[dbo].ProvinciasDefaultOnline pdo " & vbNewLine & _
                      "WHERE  zr.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & " " & vbNewLine & _
                      "       AND conc.ID_RED = zr.ID_RED " & vbNewLine & _
                      "       AND pv.ID_RED = zr.ID_RED " & vbNewLine & _
                      "       AND potenciales.Zona = zr.IDZONA " & vbNewLine & _
                      "       AND zr.IDZONA = conc.IDZONA " & vbNewLine & _
                      "       AND pv.IDZONA = zr.IDZONA " & vbNewLine & _
                      "       AND potenciales.Concesion = conc.IDCONCESION " & vbNewLine & _
                      "       AND pv.IDCONCESION = potenciales.Concesion " & vbNewLine & _
                      "       AND pv.IDPV = potenciales.[Punto de Venta] " & vbNewLine & _
                      "       AND pdo.IdProv = potenciales.Provincia " & vbNewLine & _
                      "ORDER  BY potenciales.Potencial DESC ")
            ' Loads the study into the lower grid. This result has a Potencial column, which the
            ' RowStyle handler reads.
            cargarDataGridDesdeDataTable(MyReader(sb.ToString, True, "<password>", "Table", Declaraciones.UserInfo.DataBase).Tables("Table"), grdEficienciaPVSimulacion, grvEficienciaPVSimulacion, False, Nothing)
            With grvEficienciaPVSimulacion
                .OptionsView.ShowViewCaption = True
                .ViewCaption = "Estudio nuevos Puntos de Venta en la zona seleccionada: " + frmSeleccionRedSimulacion.strFiltro
                ' Footer is turned off because no summary items are added for this result.
                .OptionsView.ShowFooter = False
                .OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.False
            End With
        End If

    End Sub

    ''' <summary>
    ''' Greys out rows in the lower grid whose potential falls below the threshold typed on the
    ''' selection form.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles grvEficienciaPVSimulacion.RowStyle
        ' sender is the view raising the event, here grvEficienciaPVSimulacion.
        Dim View As GridView = sender

        ' A negative RowHandle marks group or special rows, which have no cells, so they are
        ' skipped. AndAlso stops before reading Potencial unless option 1 is active, and under
        ' option 2 that column does not exist. The displayed text and txtUmbralVentas must both
        ' parse as numbers, or CDbl raises an error. For example, with a threshold of 500, a row
        ' showing 320.00 turns gray.
        If e.RowHandle >= 0 AndAlso frmSeleccionRedSimulacion.rgOperacion.SelectedIndex = 1 AndAlso CDbl(View.GetRowCellDisplayText(e.RowHandle, View.Columns("Potencial"))) < CDbl(frmSeleccionRedSimulacion.txtUmbralVentas.Text) Then
            e.Appearance.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row in the base grid brings the "Mapa" tab's control to the front.
    ''' </summary>
    Private Sub grdEficienciaPV_DoubleClick(sender As Object, e As EventArgs) Handles grdEficienciaPV.DoubleClick
        Dim View As GridView = grvEficienciaPV

        Dim strZona As Integer
        Dim strConcesion As Integer
        Dim strPunto As Integer

        ' GetDataRow returns Nothing when no real data row is focused, such as an empty grid or a
        ' group row, so the handler stops there.
        If View.GetDataRow(View.FocusedRowHandle) Is Nothing Then Exit Sub
        ' Zona, Concesión and Punto de Venta come from the base query's aliases. Their cells must
        ' hold integers, because CInt fails on empty or non-numeric text.
        strZona = CInt(View.GetDataRow(View.FocusedRowHandle)("Zona").ToString)
        strConcesion = CInt(View.GetDataRow(View.FocusedRowHandle)("Concesión").ToString)
        strPunto = CInt(View.GetDataRow(View.FocusedRowHandle)("Punto de Venta").ToString)

        Dim frm As UserC_MapaEficiencia
        ' DirectCast requires the control hosted in the "Mapa" tab to be a UserC_MapaEficiencia;
        ' any other type raises an InvalidCastException.
        frm = DirectCast(getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Mapa"), UserC_MapaEficiencia)
        frm.Focus()

    End Sub
    ''' <summary>
    ''' Double-clicking a row in the lower grid shows that row's postal code on the simulation map.
    ''' </summary>
    Private Sub grdEficienciaPVSimulacion_DoubleClick(sender As Object, e As EventArgs) Handles grdEficienciaPVSimulacion.DoubleClick
        Dim View As GridView = grvEficienciaPVSimulacion

        ' Leaves when no data row is focused, as in the base grid handler.
        If View.GetDataRow(View.FocusedRowHandle) Is Nothing Then Exit Sub
        ' Código Postal is an alias in both lower-grid queries, so this works whichever option
        ' filled the grid.
        Dim CP As String = View.GetDataRow(View.FocusedRowHandle)("Código Postal").ToString
        Dim frm As UserC_MapaEficienciaSimulacion
        ' Here the "Mapa" tab's control must be a UserC_MapaEficienciaSimulacion for the cast to
        ' succeed.
        frm = DirectCast(getUserControlFromTabbedView(frmAnalisisRedSimulacion.TabbedView, "Mapa"), UserC_MapaEficienciaSimulacion)
        frm.Focus()
        ' Removes the maps registered under the name Posible_PV from MapCtrl before MostrarCP is
        ' called with the selected postal code.
        frm._MapaManager.QuitarMapas(frm.MapCtrl, "Posible_PV")
        frm.MostrarCP(CP)

    End Sub

End Class
