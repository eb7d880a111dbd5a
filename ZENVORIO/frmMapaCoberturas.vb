' Shows on a Bing map how far each postal code is, in minutes, from the points of one network
' (idRed), coloring the postal-code layer by band and adding a legend. The caller sets the public
' fields (dates, idRed, opcionTerritorio, listaIds) before the form loads. Load prepares the map
' and then calls generarMapa, unless the form was opened with fromRedesCompetencia. generarMapa
' gets its territory filter from CalcularLista and ListaSqlValores, runs one SQL batch and passes
' the table to the color manager together with the bands from tramosColoresCodigosPostales. The
' print button builds a landscape preview from a title and a snapshot of the map, and closing the
' form removes the layers, legend and managers.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraMap
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils
Imports System.Runtime.InteropServices
Imports PELRAVEL.MapasCore
Imports NorraNix
Imports ListaToTramos


Public Class frmMapaCoberturas

    ''' <summary>
    ''' When True, Load only sets up the map and draws no coverage.
    ''' </summary>
    Public fromRedesCompetencia As Boolean = False
    Public desde As Date
    Public hasta As Date
    Public canales As String
    ''' <summary>
    ''' Selects how listaIds is read: 0 large zones, 1 provinces, 2 zones, 3 concessions (see
    ''' CalcularLista).
    ''' </summary>
    Public opcionTerritorio As Integer
    Public listaIds As String
    Private listaMarcas As String
    Private lstMarcas As New List(Of String)
    Private listaProvincias As New List(Of String)
    Private MyCPs As DataSet
    Public idRed As String
    Public marcaRed As String
    Private cargando As Boolean = False
    Private datoARepresentar As String = ""
    Private marca, modelo, zona, idzona, concesion, idconcesion As String
    Private strDesde, strHasta As String

    Private mapaControlManager As New MapControlManager
    Private mapaManager As New MapaManager
    Private uc_colores As New ListaToTramos.UC_EdTramosMapa
    Public m_printMapa As New PrintMapa_Manager
    Public gridCompetencia As TerritorioCompetencias
    Private contIconoMarcas As Integer = 65
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Long, ByVal dwExtraInfo As Long)

    ''' <summary>
    ''' FormClosing runs before this handler and has already set mapaManager to Nothing, so
    ''' quitarMapas returns at its first check when it is called from here.
    ''' </summary>
    Private Sub frmMapaCoberturas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormsOpen.Mapacoberturas = False
        Me.quitarMapas()
        MemoriaHelper.ejecutaGC(True)
        Me.Dispose()
    End Sub

    Private Sub frmMapaCoberturas_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim inst As New Instancia
        mapaManager = Nothing
        mapaControlManager = Nothing
        If (Not uc_colores Is Nothing) Then uc_colores.Dispose()
        inst.IniciarInstancia(False)
        MapCtrl.Layers.Clear()
    End Sub
    ''' <summary>
    ''' The map must have its Bing layer, zoom and center before generarMapa adds the postal-code
    ''' layer on top.
    ''' </summary>
    Private Sub frmMapaCoberturas_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        MapCtrl.RenderMode = Pruebas.MapRenderMode
        DockPushPin.Visible = False
        mapaControlManager.AñadirMapaBing(MapCtrl, True)
        MapCtrl.ZoomLevel = 6
        UC_PushPin1.inicializarUC_PushPin(MapCtrl, ImageCollection1, UserInfo.idRed)
        MapCtrl.CenterPoint = New GeoPoint(40.5, -3.5)
        MapCtrl.ToolTipController = New ToolTipController With {
                                            .AllowHtmlText = True}
        FormsOpen.Mapacoberturas = True
        If Not fromRedesCompetencia Then generarMapa(desde, hasta)

    End Sub
    ''' <summary>
    ''' Builds one SQL batch that returns the smallest radius per postal code for idRed, maps it to
    ''' minutes and colors the postal-code layer with it.
    ''' </summary>
    Private Sub generarMapa(ByVal desde As Date, ByVal hasta As Date)
        Dim str_totalMarcas As String = ""
        Cursor.Current = Cursors.WaitCursor

        mapaManager.QuitarMapas(MapCtrl, Nothing)
        ' Builds yyyyMMdd text, so month 3 and day 7 become "0307" after the four-digit year.
        strDesde = desde.Year.ToString & desde.Month.ToString.PadLeft(2, "0") & desde.Day.ToString.PadLeft(2, "0")
        strHasta = hasta.Year.ToString & hasta.Month.ToString.PadLeft(2, "0") & hasta.Day.ToString.PadLeft(2, "0")
        Dim listaCP As String = ""
        listaCP = CalcularLista()

        Dim sqlCPs As String = ""
        Dim strcpostales_end As String = ""
        Select Case opcionTerritorio
            ' For large zones and provinces the list holds two-digit province prefixes, so each
            ' becomes a LIKE test. For example, "01,35" gives "and (CP_END like '01%' or CP_END
            ' like '35%' ) ".
            Case 0, 1
                If listaCP.Length > 0 Then
                    Dim arrayCPs() As String = Split(listaCP, ",")

                    For index As Integer = 0 To arrayCPs.Length - 1
                        If (sqlCPs.Length > 0) Then
                            sqlCPs = sqlCPs & "or "
                        End If
                        ' Split items can keep the space from the ", " separator. Padding comes
                        ' before Trim, so " 02" stays three characters and only trimming turns it
                        ' into "02".
                        sqlCPs = sqlCPs & "CP_END like '" & Replace(arrayCPs(index).PadLeft(2, "0").Trim(), "'", "''") & "%' "
                    Next
                    sqlCPs = "and (" & sqlCPs & ") "
                End If
            ' For zones and concessions the list holds full five-digit codes. They are first
            ' loaded into the temporary table #t, which the later IN subquery reads, so both parts
            ' must stay in the same batch.
            Case 2, 3
                strcpostales_end = "SELECT DISTINCT CPOST INTO #t FROM administracionOnline.dbo.territorio_7 where cpost in (" & ListaSqlValores(listaCP) & ") "
                sqlCPs = "and CP_END in (select cpost from #t) "

        End Select

        Dim sql As String = ""
        If (strcpostales_end.Length > 0) Then
            sql = sql & strcpostales_end
        End If

        sql = sql & "Select cp_end as CP, "

        ' Maps the radius text to display minutes: '20' gives 25, '30' gives 35, '40' gives 45,
        ' '50' and '55' give 60, and '9999' or any other value gives 99. These results fall inside
        ' the bands in tramosColoresCodigosPostales.
        sql = sql & "CASE radio "
        sql = sql & "WHEN '5' THEN 5 "
        sql = sql & "WHEN '10' THEN 10 "
        sql = sql & "WHEN '15' THEN 15 "
        sql = sql & "WHEN '20' THEN 25 "
        sql = sql & "WHEN '25' THEN 25 "
        sql = sql & "WHEN '30' THEN 35 "
        sql = sql & "WHEN '35' THEN 35 "
        sql = sql & "WHEN '40' THEN 45 "
        sql = sql & "WHEN '45' THEN 45 "
        sql = sql & "WHEN '50' THEN 60 "
        sql = sql & "WHEN '55' THEN 60 "
        sql = sql & "WHEN '60' THEN 60 "
        sql = sql & "WHEN '9999' THEN 99 "
        sql = sql & "ELSE 99 "
        sql = sql & "END AS MINUTOS "

        ' The inner query groups by postal code and keeps Min(radio), so each postal code comes
        ' back once with its closest coverage.
        sql = sql & "FROM   (SELECT cp_end, "
        sql = sql & " Min(radio) AS radio "
        sql = sql & "FROM   [galvalia_2012].[dbo].[cobertura_marcas_pv] "
        sql = sql & "WHERE ID_RED = '" & Replace(idRed, "'", "''") & "' "

        If (sqlCPs.Length > 0) Then
            sql = sql & sqlCPs
        End If
        sql = sql & "GROUP  BY cp_end) a "


        ' The postal-code layer is created only once, so later calls reuse it and only its colors
        ' change.
        If Not (mapaControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales)) Then
            mapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.Clusters, Nothing)
        End If

        Dim vectorialLayer As VectorItemsLayer = Nothing

        ' Takes the first vector layer found in the map's layer collection.
        For Each capa As LayerBase In MapCtrl.Layers
            vectorialLayer = TryCast(capa, DevExpress.XtraMap.VectorItemsLayer)
            If (Not vectorialLayer Is Nothing) Then
                Exit For
            End If
        Next
        ' Resets every item to 0 so that postal codes missing from the new result don't keep a
        ' value from an earlier call.
        For Each mp As MapItem In vectorialLayer.Data.Items
            mp.Attributes.Item("Valor").Value = 0
        Next
        Dim myDataTable As DataTable = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase).Tables(0)
        ' Moves MINUTOS in front of CP, so the column order no longer matches the SELECT.
        myDataTable.Columns(1).SetOrdinal(0)

        Dim options = New ColorizeModel() With {
            .ColorSet = tramosColoresCodigosPostales(),
            .LabelColumnName = "CP",
            .SourceKeyColumnName = "CP",
            .ValueColumnName = "MINUTOS",
            .PercentColumnName = "",
            .ShowNameOnLabel = True,
            .ShowValueOnLabel = True,
            .ShowPercentOnLabel = False,
            .DataSource = myDataTable}

        mapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, options)

        ' The legend is built from the same band list used for coloring, so its ranges and colors
        ' match the map.
        uc_colores.construirTramosDesdeListaTupla(options.ColorSet)
        mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, "Coberturas", "Distancia en minutos", "N")
        vectorialLayer.ItemStyle.Stroke = Color.Transparent

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns eight bands (from, to, color), all with alpha 200. Minutes of 25 land in 16–25, and
    ''' 99 lands in 61–100. The map's legend is removed first when there is exactly one, so
    ''' MostrarLeyenda does not add a second one.
    ''' </summary>
    Private Function tramosColoresCodigosPostales() As List(Of Tuple(Of Single, Single, Color))
        Dim lstTramos = New List(Of Tuple(Of Single, Single, Color))

        lstTramos.Add(New Tuple(Of Single, Single, Color)(0, 5, Color.FromArgb(200, 86, 129, 164)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(6, 10, Color.FromArgb(200, 134, 165, 189)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(11, 15, Color.FromArgb(200, 64, 91, 112)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(16, 25, Color.FromArgb(200, 230, 237, 241)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(26, 35, Color.FromArgb(200, 251, 229, 229)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(36, 45, Color.FromArgb(200, 243, 179, 179)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(46, 60, Color.FromArgb(200, 236, 129, 129)))
        lstTramos.Add(New Tuple(Of Single, Single, Color)(61, 100, Color.FromArgb(200, 229, 79, 79)))
        If (MapCtrl.Legends.Count = 1) Then MapCtrl.Legends.RemoveAt(0)
        Return lstTramos
    End Function

    ''' <summary>
    ''' Turns listaIds into a comma-separated list of postal-code prefixes (options 0 and 1) or full
    ''' five-digit codes (options 2 and 3). On an error it shows a message and returns whatever was
    ''' built before the error.
    ''' </summary>
    Private Function CalcularLista() As String

        Dim listaia As String = ""
        Dim ds As New DataSet
        Try
            Select Case opcionTerritorio

                Case 0 'Grandes zonas
                    If listaIds = "" Then
                        listaia = ""
                    Else
                        ' Contains tests substrings, so an id such as "10" matches both the "1"
                        ' and the "0" checks. "0" adds provinces 01 to 50 except 35 and 38, "1"
                        ' adds 35 and 38, and "2" adds 51 and 52. For example, "1,2" gives
                        ' "35,38,51,52".
                        If (listaIds.Contains("0")) Then
                            For provincia As Integer = 1 To 50
                                Select Case provincia
                                    Case 35, 38

                                    Case Else
                                        If listaia.Length > 0 Then listaia = listaia & ", "
                                        listaia = listaia & provincia.ToString.PadLeft(2, "0")

                                End Select
                            Next
                        End If
                        If (listaIds.Contains("1")) Then
                            If listaia.Length > 0 Then listaia = listaia & ","
                            listaia = listaia & "35,38"

                        End If
                        If (listaIds.Contains("2")) Then
                            If listaia.Length > 0 Then listaia = listaia & ","
                            listaia = listaia & "51,52"

                        End If
                    End If
                Case 1 'Provincias
                    ' Pads each province to two digits, so "3,28" becomes "03,28".
                    Dim arrayProvincias() As String = Split(listaIds, ",")
                    For i As Integer = 0 To arrayProvincias.Length - 1
                        If listaia.Length > 0 Then listaia = listaia & ","
                        listaia = listaia & arrayProvincias(i).ToString.PadLeft(2, "0")
                    Next
                Case 2 'Zonas
                    If listaIds.Length > 0 Then
                        ' The database pads CPOST to five digits, so a stored 8001 comes back as
                        ' "08001" and matches CP_END text. CLng throws if idRed is not numeric,
                        ' and the Catch below handles that.
                        ds = WebDs.MyReader("Select distinct RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST from red_redes_7 " &
                                            "where ID_RED = " & CLng(idRed) & " " &
                                            "and IDZONA in (" & ListaSqlValores(listaIds) & ")", True, "YOUR_SERVICE_KEY", "Table",
                                            UserInfo.DataBase)
                        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                            If listaia.Length > 0 Then listaia = listaia & ","
                            listaia = listaia & ds.Tables("Table").Rows(i)("CPOST").ToString
                        Next
                    End If

                Case 3 'Concesiones
                    If listaIds.Length > 0 Then
                        ds = WebDs.MyReader("Select distinct RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST from red_redes_7 " &
                                            "where ID_RED = " & CLng(idRed) & " " &
                                            "and IDCONCESION in (" & ListaSqlValores(listaIds) & ")", True, "YOUR_SERVICE_KEY", "Table",
                                            UserInfo.DataBase)
                        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                            If listaia.Length > 0 Then listaia = listaia & ","
                            listaia = listaia & ds.Tables("Table").Rows(i)("CPOST").ToString
                        Next
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show("Error calculando lista de códigos postales: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
        Return listaia
    End Function

    ''' <summary>
    ''' Turns a comma list into SQL literals. Plain unsigned integers stay bare, and everything else
    ''' is quoted with inner quotes doubled. Text already wrapped in quotes is unwrapped first so it
    ''' is not quoted twice. For example, "5, abc, 'O''D', -3" gives 5,'abc','O''D','-3'.
    ''' NumberStyles.None rejects signs, so negatives are quoted, and an empty item becomes ''.
    ''' </summary>
    Private Function ListaSqlValores(ByVal lista As String) As String
        Dim valores As New List(Of String)
        For Each parte As String In Split(lista, ",")
            Dim valor As String = parte.Trim()
            Dim numero As Long
            If Long.TryParse(valor, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture, numero) Then
                valores.Add(valor)
            Else
                If valor.Length >= 2 AndAlso valor.StartsWith("'") AndAlso valor.EndsWith("'") Then
                    valor = valor.Substring(1, valor.Length - 2).Replace("''", "'")
                End If
                valores.Add("'" & Replace(valor, "'", "''") & "'")
            End If
        Next
        Return String.Join(",", valores)
    End Function

    ''' <summary>
    ''' Moves a coordinate pair by a random amount within a range chosen by match level: one base
    ''' factor for "Cpostal", five times it for "Poblacion" and twenty times it for "Provincia". For
    ''' any other value the ranges stay 0 and the point does not move.
    ''' </summary>
    Private Sub CalcularPosicionAleatoria(ByVal EncontradoPor As String, ByRef latitud As Double, ByRef longitud As Double)
        Dim randomLat, randomLon, rangoLat, rangoLon As Double
        Dim factorLat As Double = 0.01186 'Km
        Dim factorLon As Double = 0.00903 'Km
        Select Case EncontradoPor
            Case "Cpostal"
                rangoLon = factorLon
                rangoLat = factorLat
            Case "Poblacion"
                rangoLon = factorLon * 5
                rangoLat = factorLat * 5
            Case "Provincia"
                rangoLon = factorLon * 20
                rangoLat = factorLat * 20
        End Select
        Randomize()
        ' Rnd returns a value in [0,1), so (-1 + Rnd*2) lies in [-1,1) and the offset can go in
        ' either direction.
        randomLat = (-1 + Rnd() * 2) * rangoLon
        Randomize()
        randomLon = (-1 + Rnd() * 2) * rangoLat
        latitud = latitud + randomLat
        longitud = longitud + randomLon
    End Sub

    ''' <summary>
    ''' Draws the product name as a page-info brick in the page footer, bold and aligned to the far
    ''' side.
    ''' </summary>
    Private Sub composLink_CreateMarginalFooterArea(ByVal sender As Object, ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs)
        Dim br As DevExpress.XtraPrinting.PageInfoBrick
        br = e.Graph.DrawPageInfo(DevExpress.XtraPrinting.PageInfo.None, "SIMMIX" & Chr(174), Color.Black,
                                New RectangleF(0, 0, 75, 50), DevExpress.XtraPrinting.BorderSide.None)
        br.Font = New Font("Arial", 8, FontStyle.Bold)
        br.Alignment = DevExpress.XtraPrinting.BrickAlignment.Far
    End Sub

    ''' <summary>
    ''' Fills the printed page with a 34-high title band showing the period, then the current map
    ''' image. Both use 96% of the usable width, and the image starts at y=30 so it slightly
    ''' overlaps the title band.
    ''' </summary>
    Private Sub linkGrid1Report_CreateDetailArea(ByVal sender As Object, ByVal e As DevExpress.XtraPrinting.CreateAreaEventArgs)

        Dim rect As RectangleF = TryCast(sender, DevExpress.XtraPrinting.Link).PrintingSystem.PageSettings.UsablePageRect
        Dim tb As New DevExpress.XtraPrinting.TextBrick
        tb.Text = "Mapa de coberturas" & " - Periodo: " & desde & " - " & hasta
        tb.Font = New Font("Arial", 12)

        tb.Rect = New RectangleF(0, 0, rect.Width * 0.96F, 34)
        tb.BorderWidth = 0
        tb.BackColor = Color.SeaShell
        tb.HorzAlignment = DevExpress.Utils.HorzAlignment.Center
        tb.VertAlignment = DevExpress.Utils.VertAlignment.Center
        e.Graph.DrawBrick(tb)

        ' ZoomImage keeps the map's aspect ratio inside the rectangle left below the title.
        Dim ib As DevExpress.XtraPrinting.ImageBrick = e.Graph.DrawImage(m_printMapa.getMapaAsImage(MapCtrl), New RectangleF(0, 30, rect.Width * 0.96F, (rect.Height * 0.96F) - 34))
        ib.BorderWidth = 0
        ib.SizeMode = DevExpress.XtraPrinting.ImageSizeMode.ZoomImage

    End Sub
    ''' <summary>
    ''' The composite link supplies the footer, and its single Link supplies the title and map. The
    ''' page dialog, landscape layout and 50-unit margins are set before the preview opens.
    ''' </summary>
    Private Sub BtnExportar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnPrintMapa.ElementClick
        Dim composLink As New DevExpress.XtraPrintingLinks.CompositeLink(New DevExpress.XtraPrinting.PrintingSystem())
        AddHandler composLink.CreateMarginalFooterArea, AddressOf composLink_CreateMarginalFooterArea
        Dim gridLink As New DevExpress.XtraPrinting.Link()
        AddHandler gridLink.CreateDetailArea, AddressOf linkGrid1Report_CreateDetailArea
        composLink.Links.Add(gridLink)
        composLink.EnablePageDialog = True
        composLink.Landscape = True
        composLink.Margins.Left = 50
        composLink.Margins.Right = 50
        composLink.Margins.Top = 50
        composLink.Margins.Bottom = 50

        ' Hides the form while the modal ribbon preview is open and shows it again when the
        ' preview closes.
        Me.Opacity = 0
        composLink.ShowRibbonPreviewDialog(Me.LookAndFeel)
        Me.Opacity = 1
    End Sub
    ''' <summary>
    ''' Removes the managed maps, the "Provincias" layer and the legend, and clears the legend's
    ''' table. Any exception is shown to the user instead of being rethrown.
    ''' </summary>
    Public Sub quitarMapas()
        Try
            If mapaManager Is Nothing Then Exit Sub
            mapaManager.QuitarMapas(MapCtrl, Nothing)
            For Each capa As LayerBase In MapCtrl.Layers
                Dim vectorialLayer As VectorItemsLayer = TryCast(capa, DevExpress.XtraMap.VectorItemsLayer)
                If (Not vectorialLayer Is Nothing) AndAlso (vectorialLayer.Name = "Provincias") Then
                    MapCtrl.Layers.Remove(vectorialLayer)
                    ' Leaving the loop right after Remove keeps it from iterating over the
                    ' collection it just changed.
                    Exit For
                End If
            Next
            mapaControlManager.QuitarLeyenda(MapCtrl)
            If uc_colores IsNot Nothing Then uc_colores.limpiarDataTable()
            MemoriaHelper.ejecutaGC(True)

        Catch ex As Exception
            XtraMessageBox.Show("Error al quitar los mapas", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "push pin "
    ''' <summary>
    ''' Toggles the push-pin dock panel between hidden and visible.
    ''' </summary>
    Private Sub TileNavPin_ElementClick(sender As System.Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles TileNavPin.ElementClick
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
#End Region

End Class
