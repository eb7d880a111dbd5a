Imports PELRAVEL


''' <summary>
''' Form that fills a tabbed document view with one tab per analysis when it loads. It reads all of
''' its parameters (networks, dates, channel, markets, postcodes) from the default instance of
''' frmSeleccionRedSimulacion, so that form's selections must already be set before this one is
''' loaded.
''' </summary>
Public Class frmAnalisisRedComparativa
    ''' <summary>
    ''' Builds the printable detail area: a title line across the top and, below it, whatever image
    ''' is on the clipboard at that moment. The sender must be a DevExpress Link, because TryCast
    ''' gives Nothing for any other type and the property chain then fails. Clipboard.GetImage
    ''' returns Nothing when the clipboard holds no image, so the view has to be copied to the
    ''' clipboard as an image before the link builds its document.
    ''' </summary>
    Private Sub linkGrid1Report_CreateDetailArea(sender As Object, e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        'Rect that represents page usable area
        Dim r As RectangleF = TryCast(sender, DevExpress.XtraPrinting.Link).PrintingSystem.PageSettings.UsablePageRect
        'TextBrick for Title
        Dim brickHead As New DevExpress.XtraPrinting.TextBrick()
        brickHead.Text = "Mapa de eficiencia"
        brickHead.Font = New Font("Arial", 15)
        ' Title box uses 96% of the usable width and a fixed 34-unit height. For example, a usable
        ' width of 700 gives 672 units.
        brickHead.Rect = New RectangleF(0, 0, r.Width * 0.96F, 34)
        brickHead.BorderWidth = 0
        brickHead.BackColor = Color.Transparent
        brickHead.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        brickHead.VertAlignment = DevExpress.Utils.VertAlignment.Center

        ' The image drawn next starts at y=30, so it overlaps the bottom 4 units of the 34-unit
        ' title box. Its height is 96% of the usable height minus 34. For example, a usable height
        ' of 1000 gives 960 - 34 = 926 units, and the same 96% width as the title.
        e.Graph.DrawBrick(brickHead)

        'Draw image that depicts current view data
        Dim iBrick As DevExpress.XtraPrinting.ImageBrick = e.Graph.DrawImage(System.Windows.Forms.Clipboard.GetImage(), New RectangleF(0, 30, r.Width * 0.96F, (r.Height * 0.96F) - 34))
        ' Border is removed on the image brick just drawn, as it was on the title, so neither
        ' draws a frame.
        iBrick.BorderWidth = 0
        ' ZoomImage scales the captured picture to fit the rectangle while keeping its aspect
        ' ratio, so a wide or tall capture is not distorted.
        iBrick.SizeMode = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage
    End Sub

    ''' <summary>
    ''' Gives the form a fixed starting size and takes its caption from the operation chosen on the
    ''' selection form. Tab creation then runs synchronously inside Load, so the form appears only
    ''' after every query and control has been built.
    ''' </summary>
    Private Sub frmAnalisisRed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 985
        Me.Height = 800
        Me.Text = frmSeleccionRedSimulacion.rgOperacion.EditValue
        CrearPestañas()

    End Sub

    ''' <summary>
    ''' Shows a wait form, adds the analysis tabs in a fixed sequence, then re-selects the first
    ''' tab. The comparison tab updates the wait form's description, so the wait form must be shown
    ''' before any tab is added. Each tab builder activates the document it adds, which would leave
    ''' the last tab added in front. The explicit activation at the end brings the Market
    ''' Share/Network Share tab back to the front.
    ''' </summary>
    Private Sub CrearPestañas()

        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(ZENVORIO.WaitForm_SetDescription.WaitForm1), True, True, False)

        ' Call order here is the order the tabs appear in the view. Moving a call changes tab
        ' order, not content.
        añadirPestañaMSNS("Market Share/Network Share")
        añadirPestañaGridMSNS("Grid Market Share/Network Share")
        añadirPestañaGridCoberturas("Grid Coberturas Total Mercado")
        añadirPestañaGridEficienciaPV("Eficiencia PV")
        añadirPestañaGomparativaMatriculaciones("Comparativa Matriculaciones")
        añadirPestañaGraficoEficienciaPV("Gr.Eficiencia PV")

        'Menu Impresion
        añadirPestañaImpresion("Impresión")
        '' Abro primeramente la primera pestaña
        TabbedView.Controller.Activate(TabbedView.Controller.Manager.GetDocument(DocManagerBase.getUserControlFromTabbedView(TabbedView, "Market Share/Network Share")))
        ' Wait form is closed only after every tab has been added, including the printing menu.
        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
        ' Forces an immediate repaint so the re-activated first tab is drawn before Load returns.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Builds the registrations comparison between the base network and the simulated network as
    ''' one SQL batch. The batch creates two temporary maps of each point of sale to its location
    ''' and split, one per network. It then sums split-weighted registrations per zone, concession,
    ''' point of sale and brand for each network and joins the two result sets with UNION. The
    ''' resulting table feeds a pivot grid in a new tab. Errors are caught here, so a failed query
    ''' loses only this tab.
    ''' </summary>
    Private Sub añadirPestañaGomparativaMatriculaciones(ByVal Caption As String)
        ' Relies on the wait form shown by CrearPestañas; the Default manager is only available
        ' while that form is open.
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Generando comparativa " + vbCrLf + "de redes...")
        ' Tracks whether BeginUpdate has run without its matching EndUpdate, so the Catch block
        ' can rebalance the view exactly once.
        Dim enActualizacion As Boolean = False
        Try

            TabbedView.BeginUpdate()
            enActualizacion = True

            'Creamos el UserControl y lo situamos en el Form
            Dim v_comparativaMatriculaciones As PivotGrid_UserControl = New PivotGrid_UserControl() With {.Dock = DockStyle.Fill}

            ' This empty DataSet is replaced by the reader's result before it is used.
            Dim ds_comporativaMatriculaciones As New DataSet

            Dim Query_comporativaMatriculaciones As New System.Text.StringBuilder

            ' Network IDs from cmbRedesNum and cmbRedesNumSim are concatenated unquoted, so they
            ' must be numeric. Both network maps keep only provinces granted to the current user
            ' and only region 00. SPLIT*1.0/100 forces decimal division: a SPLIT of 40 becomes
            ' 0.40, whereas integer division would give 0. A point of sale with mmes 10 and split
            ' 0.40 therefore adds 4 to its sum. Brands other than the user's own are merged under
            ' one 'ž RESTO' label. The date bounds are pasted in raw, so they must already be
            ' valid SQL date expressions. The upper bound is extended by 5 hours. sqlCpost must be
            ' a non-empty comma list, because an empty IN () is a syntax error.
            Query_comporativaMatriculaciones.Append("SELECT *
                INTO #datosD
                FROM datos;
                SELECT DISTINCT 
                       region.nombre AS rnombre, 
                       arma.idarma AS idarma, 
                       arma.nombre AS anombre, 
                       zona.idzona AS idzona, 
                       zona.nombre AS znombre, 
                       concesion.nombre AS cnombre, 
                       concesion.idconcesion, 
                       concesion.codconcesion, 
                       puntos.NOMBRE AS pnombre, 
                       puntos.idpv, 
                       puntos.codpv, 
                       provincia.idprov, 
                       provincia.provincia AS nprov, 
                       red.nmuni, 
                       red.cpost, 
                       ((SPLIT * 1.0) / 100) AS split 
                        INTO #tempT
                        FROM((((((idr_idp_redes_7 idr_idp
                          INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION
                                                              AND idr_idp.EMPRESA = region.EMPRESA
                                                              AND idr_idp.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & "
                                                              AND idr_idp.ID_RED = region.ID_RED)
                          INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS provincia ON idr_idp.IDPROV = provincia.IDPROV
                                                                                                  AND provincia.IdUser = '" & EscaparSql(UserInfo.IdUser) & "'
                                                                                                  AND provincia.Bbdd = 'galvalia_2012'
                                                                                                  AND provincia.Product = 'galvalia_2012'
                                                                                                  AND idr_idp.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & ")
                          INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV
                                                        AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & ")
                          INNER JOIN zona_redes_7 zona ON red.IDZONA = zona.IDZONA
                                                          AND red.EMPRESA = zona.EMPRESA
                                                          AND red.ID_RED = zona.ID_RED
                                                          AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & "
                                                          AND red.IDARMA = zona.IDARMA)
                          INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION
                                                                    AND zona.IDZONA = concesion.IDZONA
                                                                    AND zona.EMPRESA = concesion.EMPRESA
                                                                    AND zona.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & "
                                                                    AND zona.ID_RED = concesion.ID_RED
                                                                    AND zona.IDARMA = concesion.IDARMA)
                          INNER JOIN puntosventa_redes_7 puntos ON red.IDCONCESION = puntos.IDCONCESION
                                                                   AND red.IDZONA = puntos.IDZONA
                                                                   AND red.EMPRESA = puntos.EMPRESA
                                                                   AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & "
                                                                   AND red.ID_RED = puntos.ID_RED
                                                                   AND red.IDPV = puntos.IDPV
                                                                   AND red.IDARMA = puntos.IDARMA)
                          INNER JOIN Arma_redes_7 Arma ON red.EMPRESA = Arma.EMPRESA
                                                          AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNum.SelectedItem & "
                                                          AND red.ID_RED = Arma.ID_RED
                                                          AND red.IDARMA = Arma.IDARMA
                WHERE region.IDREGION IN(00)

                SELECT DISTINCT 
                       region.nombre AS rnombre, 
                       arma.idarma AS idarma, 
                       arma.nombre AS anombre, 
                       zona.idzona AS idzona, 
                       zona.nombre AS znombre, 
                       concesion.nombre AS cnombre, 
                       concesion.idconcesion, 
                       concesion.codconcesion, 
                       puntos.NOMBRE AS pnombre, 
                       puntos.idpv, 
                       puntos.codpv, 
                       provincia.idprov, 
                       provincia.provincia AS nprov, 
                       red.nmuni, 
                       red.cpost, 
                       ((SPLIT * 1.0) / 100) AS split 
                        INTO #tempT_sim
                        FROM((((((idr_idp_redes_7 idr_idp
                          INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION
                                                              AND idr_idp.EMPRESA = region.EMPRESA
                                                              AND idr_idp.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & "
                                                              AND idr_idp.ID_RED = region.ID_RED)
                          INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS provincia ON idr_idp.IDPROV = provincia.IDPROV
                                                                                                  AND provincia.IdUser = '" & EscaparSql(UserInfo.IdUser) & "'
                                                                                                  AND provincia.Bbdd = 'galvalia_2012'
                                                                                                  AND provincia.Product = 'galvalia_2012'
                                                                                                  AND idr_idp.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & ")
                          INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV
                                                        AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & ")
                          INNER JOIN zona_redes_7 zona ON red.IDZONA = zona.IDZONA
                                                          AND red.EMPRESA = zona.EMPRESA
                                                          AND red.ID_RED = zona.ID_RED
                                                          AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & "
                                                          AND red.IDARMA = zona.IDARMA)
                          INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION
                                                                    AND zona.IDZONA = concesion.IDZONA
                                                                    AND zona.EMPRESA = concesion.EMPRESA
                                                                    AND zona.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & "
                                                                    AND zona.ID_RED = concesion.ID_RED
                                                                    AND zona.IDARMA = concesion.IDARMA)
                          INNER JOIN puntosventa_redes_7 puntos ON red.IDCONCESION = puntos.IDCONCESION
                                                                   AND red.IDZONA = puntos.IDZONA
                                                                   AND red.EMPRESA = puntos.EMPRESA
                                                                   AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & "
                                                                   AND red.ID_RED = puntos.ID_RED
                                                                   AND red.IDPV = puntos.IDPV
                                                                   AND red.IDARMA = puntos.IDARMA)
                          INNER JOIN Arma_redes_7 Arma ON red.EMPRESA = Arma.EMPRESA
                                                          AND red.ID_RED = " & frmSeleccionRedSimulacion.cmbRedesNumSim.SelectedItem & "
                                                          AND red.ID_RED = Arma.ID_RED
                                                          AND red.IDARMA = Arma.IDARMA
                WHERE region.IDREGION IN(00)

                    
                SELECT CONVERT(FLOAT, SUM(mmes * split)) AS '" & "Mats - " & EscaparSql(frmSeleccionRedSimulacion.cmbRedes.SelectedItem) & "',  0 AS '" & "Mats - " & EscaparSql(frmSeleccionRedSimulacion.cmbRedesSim.SelectedItem) & "',
                       znombre as Zona,  
                       cnombre as Concesión,  
                       pnombre as PuntoVenta,
                       marca = CASE
                                   WHEN marca = '" & EscaparSql(UserInfo.nombreMarca) & "'
                                   THEN '" & EscaparSql(UserInfo.nombreMarca) & "'
                                   ELSE 'ž RESTO'
                               END
                FROM SEG_ID_SEGMENTACIONES, 
                     #datosD datos, 
                (
                    SELECT SUM(mmes) AS mmes, 
                           PRICARID, 
                           idprov, 
                           nmuni, 
                           cpost, 
                           can.canales
                    FROM matrix, 
                    (
                        SELECT CANAL AS CANALES, 
                               SUBCANAL, 
                               DESGSUBCANAL, 
                               RENTING
                        FROM administracionOnline.dbo.CANAL_SUBCANAL
                        WHERE product = 'galvalia_2012'
                    ) CAN
                    WHERE fecha BETWEEN " & frmSeleccionRedSimulacion.strDesdeVentas & " AND DATEADD(hh, 5, " & frmSeleccionRedSimulacion.strHastaVentas & ")
                          AND CAN.CANALES = matrix.CANALES
                          AND CAN.DESGSUBCANAL = matrix.SUBCANAL
                          AND cpost IN (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
            ' Channel filter chosen by index: 0 keeps Particulares, 1 keeps Empresas, 2 keeps
            ' both, 3 filters by the subchannel list mercadoDepuradoMarca, 4 keeps Rac, and 5
            ' keeps all three. Any other index, such as -1 with nothing selected, adds no channel
            ' filter. Fragments without a leading space rely on the trailing space of the previous
            ' append.
            If frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 3 Then
                Query_comporativaMatriculaciones.Append(" AND can.subcanal IN ( " & frmSeleccionRedSimulacion.mercadoDepuradoMarca & ") ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 0 Then
                Query_comporativaMatriculaciones.Append(" AND can.CANALES='Particulares' ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 1 Then
                Query_comporativaMatriculaciones.Append("AND can.CANALES='Empresas' ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 2 Then
                Query_comporativaMatriculaciones.Append("AND (can.CANALES='Empresas' or can.CANALES='Particulares') ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 4 Then
                Query_comporativaMatriculaciones.Append("AND can.CANALES='Rac' ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 5 Then
                Query_comporativaMatriculaciones.Append("AND (can.CANALES='Empresas' or can.CANALES='Particulares' or can.canales='Rac') ")
            End If
            ' Registrations are limited to clsmat '0' and grouped per model, province,
            ' municipality, postcode and channel. They are then matched to the base network's
            ' points of sale by province, municipality and postcode. The segmentation ID and
            ' market list are inserted raw and must be SQL-ready. HAVING tests the unweighted
            ' mmes, so a group with registrations but split 0 is kept with a weighted sum of 0.
            Query_comporativaMatriculaciones.Append(" AND clsmat IN('0')
                    GROUP BY PRICARID, 
                             idprov, 
                             nmuni, 
                             cpost, 
                             can.canales
                ) M, 
                     #tempT T
                WHERE datos.PRICARID = SEG_ID_SEGMENTACIONES.PRICARID
                      AND SEG_ID_SEGMENTACIONES.ID_SEG = " & frmSeleccionRedSimulacion.segmentacion_empresa & "
                      AND datos.PRICARID = m.PRICARID
                      AND SEG_ID_SEGMENTACIONES.PRICARID = m.PRICARID
                      AND t.idprov = m.idprov
                      AND t.nmuni = m.nmuni
                      AND t.cpost = m.cpost
                AND mercado IN ( " & frmSeleccionRedSimulacion.mercados_empresa & " ) 
                GROUP BY znombre, 
                         cnombre, 
                         pnombre, 
                         marca
                HAVING SUM(mmes) <> 0 ")

            ' Second branch mirrors the first but puts the simulated network's total in the second
            ' column and 0 in the first. Each row therefore carries a value for only one network.
            ' The column names come from the first SELECT's aliases. Plain UNION removes
            ' duplicates, so two identical rows with both values 0 collapse into one.
            Query_comporativaMatriculaciones.Append("        UNION      
                    
                SELECT 0 as '" & "Mats - " & EscaparSql(frmSeleccionRedSimulacion.cmbRedes.SelectedItem) & "', CONVERT(FLOAT, SUM(mmes * split)) AS '" & "Mats - " & EscaparSql(frmSeleccionRedSimulacion.cmbRedesSim.SelectedItem) & "', 
                       znombre as Zona,  
                       cnombre as Concesión,  
                       pnombre as PuntoVenta, 
                       marca = CASE
                                   WHEN marca = '" & EscaparSql(UserInfo.nombreMarca) & "'
                                   THEN '" & EscaparSql(UserInfo.nombreMarca) & "'
                                   ELSE 'ž RESTO'
                               END
                FROM SEG_ID_SEGMENTACIONES, 
                     #datosD datos, 
                (
                    SELECT SUM(mmes) AS mmes, 
                           PRICARID, 
                           idprov, 
                           nmuni, 
                           cpost, 
                           can.canales
                    FROM matrix, 
                    (
                        SELECT CANAL AS CANALES, 
                               SUBCANAL, 
                               DESGSUBCANAL, 
                               RENTING
                        FROM administracionOnline.dbo.CANAL_SUBCANAL
                        WHERE product = 'galvalia_2012'
                    ) CAN
                    WHERE fecha BETWEEN " & frmSeleccionRedSimulacion.strDesdeVentas & " AND DATEADD(hh, 5, " & frmSeleccionRedSimulacion.strHastaVentas & ")
                          AND CAN.CANALES = matrix.CANALES
                          AND CAN.DESGSUBCANAL = matrix.SUBCANAL
                          AND cpost IN (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
            ' Same channel mapping as the first branch. Both blocks must be changed together, or
            ' the two networks would be compared over different channels.
            If frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 3 Then
                Query_comporativaMatriculaciones.Append(" AND can.subcanal IN ( " & frmSeleccionRedSimulacion.mercadoDepuradoMarca & ") ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 0 Then
                Query_comporativaMatriculaciones.Append(" AND can.CANALES='Particulares' ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 1 Then
                Query_comporativaMatriculaciones.Append("AND can.CANALES='Empresas' ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 2 Then
                Query_comporativaMatriculaciones.Append("AND (can.CANALES='Empresas' or can.CANALES='Particulares') ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 4 Then
                Query_comporativaMatriculaciones.Append("AND can.CANALES='Rac' ")
            ElseIf frmSeleccionRedSimulacion.cmbCanalCalculo.SelectedIndex = 5 Then
                Query_comporativaMatriculaciones.Append("AND (can.CANALES='Empresas' or can.CANALES='Particulares' or can.canales='Rac') ")
            End If

            ' Same grouping and filters as the first branch, except the join uses #tempT_sim, the
            ' simulated network's point-of-sale map.
            Query_comporativaMatriculaciones.Append(" AND clsmat IN('0')
                    GROUP BY PRICARID, 
                             idprov, 
                             nmuni, 
                             cpost, 
                             can.canales
                ) M, 
                     #tempT_sim T
                WHERE datos.PRICARID = SEG_ID_SEGMENTACIONES.PRICARID
                      AND SEG_ID_SEGMENTACIONES.ID_SEG = " & frmSeleccionRedSimulacion.segmentacion_empresa & "
                      AND datos.PRICARID = m.PRICARID
                      AND SEG_ID_SEGMENTACIONES.PRICARID = m.PRICARID
                      AND t.idprov = m.idprov
                      AND t.nmuni = m.nmuni
                      AND t.cpost = m.cpost
                AND mercado IN ( " & frmSeleccionRedSimulacion.mercados_empresa & " ) 
                GROUP BY znombre, 
                         cnombre, 
                         pnombre, 
                         marca
                HAVING SUM(mmes) <> 0
              

                ")

            ' The whole batch is sent as one string, so the temporary tables created at its top
            ' are visible to the final SELECTs. The result is read back under the table name
            ' "Table", which is used below.
            ds_comporativaMatriculaciones = PELRAVEL_Base.WebDs.MyReader(Query_comporativaMatriculaciones.ToString(), True, "<CONNECTION_KEY>", "Table", UserInfo.DataBase)


            'Creamos el Document "calculoMarketSharePage" con el pivotGrid
            Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument
            ' Pivot grid is built from the "Table" result and hosted as a new document in the
            ' tabbed view.
            calculoMarketSharePage = TabbedView.AddDocument(v_comparativaMatriculaciones.crearPivotGridComparativaMatriculaciones(ds_comporativaMatriculaciones.Tables("Table")), Nothing)
            calculoMarketSharePage.Caption = Caption
            ' Flag is cleared before EndUpdate, so a failure in EndUpdate or Activate does not
            ' make the Catch block call EndUpdate a second time.
            enActualizacion = False
            TabbedView.EndUpdate()
            TabbedView.Controller.Activate(calculoMarketSharePage)

        Catch Ex As Exception
            ' Rebalances BeginUpdate only if the failure happened between BeginUpdate and
            ' EndUpdate.
            If enActualizacion Then TabbedView.EndUpdate()
            ' Error is shown and swallowed. The tab is not added, and CrearPestañas goes on to
            ' build the remaining tabs.
            MessageBox.Show("Error generando pestaña de Comparativa de Redes: " & ControlChars.NewLine & Ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the efficiency chart control as its own tab inside a BeginUpdate/EndUpdate pair, then
    ''' brings it to the front. Unlike the comparison tab, this builder has no error handling, so an
    ''' exception here propagates to CrearPestañas.
    ''' </summary>
    Private Sub añadirPestañaGraficoEficienciaPV(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim v_graficoEficienciaPV As New UserC_GraficoEficienciaPV
        v_graficoEficienciaPV.Name = "Doc_GraficoEficienciaPV"

        Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        calculoMarketSharePage = TabbedView.AddDocument(v_graficoEficienciaPV, Nothing)
        calculoMarketSharePage.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(calculoMarketSharePage)
    End Sub
    ''' <summary>
    ''' Adds the market share/network share chart tab. CrearPestañas adds it first and re-activates
    ''' it after all other tabs are built.
    ''' </summary>
    Private Sub añadirPestañaMSNS(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim v_graficoMSNS As New UserC_GraficoMSNS
        v_graficoMSNS.Name = "Doc_GraficoMSNS"
        Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        calculoMarketSharePage = TabbedView.AddDocument(v_graficoMSNS, Nothing)
        calculoMarketSharePage.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(calculoMarketSharePage)
    End Sub
    ''' <summary>
    ''' Adds the market share/network share grid tab using the same add, caption and activate
    ''' sequence as the other tab builders.
    ''' </summary>
    Private Sub añadirPestañaGridMSNS(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim v_gridMSNS As New UserC_gridMSNS
        v_gridMSNS.Name = "Doc_GridMSNS"
        Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        calculoMarketSharePage = TabbedView.AddDocument(v_gridMSNS, Nothing)
        calculoMarketSharePage.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(calculoMarketSharePage)
    End Sub
    ''' <summary>
    ''' Adds the total-market coverage grid tab. The variable name is reused from the efficiency
    ''' builders, but the control here is UserC_gridCoberturas.
    ''' </summary>
    Private Sub añadirPestañaGridCoberturas(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim v_graficoEficienciaPV As New UserC_gridCoberturas
        v_graficoEficienciaPV.Name = "Doc_GridCoberturas"

        Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        calculoMarketSharePage = TabbedView.AddDocument(v_graficoEficienciaPV, Nothing)
        calculoMarketSharePage.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(calculoMarketSharePage)
    End Sub

    ''' <summary>
    ''' Adds the point-of-sale efficiency grid tab, backed by UserC_GridEficienciaPVSimulacionCuota.
    ''' </summary>
    Private Sub añadirPestañaGridEficienciaPV(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim v_graficoEficienciaPV As New UserC_GridEficienciaPVSimulacionCuota
        v_graficoEficienciaPV.Name = "Doc_GridEficienciaPV"

        Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        calculoMarketSharePage = TabbedView.AddDocument(v_graficoEficienciaPV, Nothing)
        calculoMarketSharePage.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(calculoMarketSharePage)
    End Sub

    ''' <summary>
    ''' Adds the printing menu tab. CrearPestañas calls it last, so it is the rightmost tab.
    ''' </summary>
    Private Sub añadirPestañaImpresion(ByVal Caption As String)
        TabbedView.BeginUpdate()

        Dim v_graficoEficienciaPV As New UserC_MenuImpresion
        v_graficoEficienciaPV.Name = "Impresión"

        Dim calculoMarketSharePage As DevExpress.XtraBars.Docking2010.Views.BaseDocument

        calculoMarketSharePage = TabbedView.AddDocument(v_graficoEficienciaPV, Nothing)
        calculoMarketSharePage.Caption = Caption
        TabbedView.EndUpdate()
        TabbedView.Controller.Activate(calculoMarketSharePage)
    End Sub

    ''' <summary>
    ''' Prepares a value for use inside a quoted SQL literal by doubling each single quote, so a'b
    ''' becomes a''b. Nothing and DBNull both become an empty string. Other objects are converted
    ''' with CStr first. Only values placed between quotes in the query pass through here; the
    ''' numeric and list parameters are concatenated without it.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return CStr(valor).Replace("'", "''")
    End Function
End Class
