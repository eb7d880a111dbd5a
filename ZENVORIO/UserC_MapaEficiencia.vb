Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base

Public Class UserC_MapaEficiencia
    ''' <summary>
    ''' Both `_MapControlManager` and `_MapaManager` are created once per control and shared by the
    ''' load, map-building and toggle methods, so each layer check and removal acts on the same
    ''' `MapCtrl` state.
    ''' </summary>
    Private contIconoMarcas As Integer = 65
    Private cargando As Boolean = False
    Private _MapControlManager As New MapControlManager
    Private _MapaManager As New MapaManager
    Dim tipoMapa As String

    ''' <summary>
    ''' Sets the wait text, then fixes the starting zoom and centre. It adds the Bing base map
    ''' before `crearNuevoMapa` so the coloured postal-code layer and the point layers are drawn
    ''' over it. Last, it hides the push-pin dock and hands the map, `ImageCollection1` and the
    ''' selected simulation network id to `UC_PushPin1`.
    ''' </summary>
    Private Sub UserC_MapaEficiencia_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SplashScreenManager.Default.SetWaitFormDescription("Generando mapa de Eficiencia...")

        ' Zoom 6 with latitude 40.5 and longitude -3.5 is the initial view the user sees before
        ' any interaction.
        Me.MapCtrl.ZoomLevel = 6

        Me.MapCtrl.CenterPoint = New DevExpress.XtraMap.GeoPoint(40.5, -3.5)
        Me._MapControlManager.AñadirMapaBing(MapCtrl, True)

        Call crearNuevoMapa()

        DockPushPin.Visible = False
        dockMapa.Visible = True
        ' Runs after `crearNuevoMapa` has finished adding layers, so the push-pin control sees the
        ' map already populated.
        UC_PushPin1.inicializarUC_PushPin(MapCtrl, ImageCollection1, frmSeleccionRedSimulacion.id_redSim)
    End Sub

    ''' <summary>
    ''' Flips the push-pin dock between `Hidden` and `Visible` on each click. Any other visibility
    ''' state, such as auto-hide, counts as not hidden, so the first click hides it.
    ''' </summary>
    Private Sub TileNavPin_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles TileNavPin.ElementClick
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

    ''' <summary>
    ''' Builds the whole map in three queries. The first colours postal codes by efficiency. The
    ''' second and third load the non-efficient and efficient points of sale into two separate point
    ''' layers. Any failure in any step jumps to the single `Catch`, so layers already added stay on
    ''' the map and later ones are skipped.
    ''' </summary>
    Private Sub crearNuevoMapa()
        Dim strSQL As New System.Text.StringBuilder
        Dim DsCPostal As DataTable
        Dim nl1 As DataTable
        Dim nl2 As DataTable
        Try
            MapCtrl.EnableAnimation = False
            ' HTML must be enabled here because both the postal-code tooltip and the point
            ' tooltips use `<b>` tags.
            MapCtrl.ToolTipController = New DevExpress.Utils.ToolTipController With {.AllowHtmlText = True}
            Cursor.Current = Cursors.WaitCursor

            'coropletas
            strSQL.Append("select RIGHT('00000'+cast(codpos AS varchar),5)  as 'CP', max([VtasPropias]/([PotTotales]*" & frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") & "/100)) as Eficiencia ")
            strSQL.Append(" from [" & UserInfo.bbddVentas & "].dbo.[CP_Ventas_potencial_cuotas] pot ")
            strSQL.Append("  where ID_USUARIO='" & Replace(UserInfo.IdUser, "'", "''") & "' ")
            ' `sqlCpost` is spliced into `IN (...)` as-is. An empty string means no postal-code
            ' filter at all.
            If frmSeleccionRedSimulacion.sqlCpost <> "" Then strSQL.Append("    AND codpos in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
            ' The same left-padding expression is repeated in `GROUP BY` and `ORDER BY` so codes
            ' group and sort as five-character strings. For example, 8001 becomes '000008001' and
            ' then '08001'.
            strSQL.Append(" group by RIGHT('00000' + Cast(codpos AS VARCHAR), 5) ")
            strSQL.Append(" order by RIGHT('00000' + Cast(codpos AS VARCHAR), 5)")

            DsCPostal = WebDs.MyReader(strSQL.ToString, True, "YOUR_WEBDS_PASSWORD", , UserInfo.DataBase).Tables(0)

            ' Existing map layers are cleared first, so the postal-code layer is recreated only
            ' when `HayCapa` no longer finds it.
            _MapaManager.QuitarMapas(MapCtrl)
            'Mostramos el mapa de codigos postales
            If Not Me._MapControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales) Then
                _MapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.Colorizer)
            End If

            tipoMapa = NombreCapa.CodPostales

            Dim layerCpost As DevExpress.XtraMap.VectorItemsLayer = Nothing
            ' Takes the first vector layer found and treats it as the postal-code layer. If there
            ' is none, `layerCpost` stays `Nothing`, the stroke assignment below throws, and the
            ' `Catch` shows the error.
            For Each l In MapCtrl.Layers
                layerCpost = TryCast(l, DevExpress.XtraMap.VectorItemsLayer)
                If layerCpost IsNot Nothing Then
                    Exit For
                End If
            Next

            ' The colour bands come from `tramosColoresCodigosPostales`, which also replaces the
            ' legend. "CP" is used both as the label and as the key that matches each row of
            ' `DsCPostal` to a shape, and the colour comes from the "Eficiencia" value.
            Dim colorizeModel = New ColorizeModel() With {.ColorSet = Me.tramosColoresCodigosPostales(MapCtrl, NombreCapa.CodPostales), .LabelColumnName = "CP", .SourceKeyColumnName = "CP", .ValueColumnName = "Eficiencia", .PercentColumnName = "", .ShowNameOnLabel = True, .ShowValueOnLabel = True, .ShowPercentOnLabel = False, .DataSource = DsCPostal}
            Me._MapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, colorizeModel)
            layerCpost.ItemStyle.Stroke = Color.Transparent

            ' `COD_POSTAL` and `Valor` are attribute names of the postal-code shapes, so they must
            ' exist on the layer created by `MostrarMapaCodigosPostales`.
            layerCpost.ToolTipPattern = "CP: {COD_POSTAL}" & vbCrLf & "Eficiencia: <b>{Valor}</b>"
            ' The image list is set before the point layers are added. Their `ItemImageIndex`
            ' values 0 and 1 index into `ImageCollection2`.
            MapCtrl.ImageList = ImageCollection2

            'Puntos de venta NO EFICIENTES
            Dim SQL As New System.Text.StringBuilder("")
            Dim dataAdapterNL1 As New DevExpress.XtraMap.ListSourceDataAdapter()
            ' `NAME` is a 32-character key: `*`, then zone, concession and point-of-sale ids each
            ' left-padded to 10 digits, then `*`. For example, zone 3, concession 45 and point 7
            ' give `*000000000300000000450000000007*`.
            SQL.Append(" SELECT '*'+right('0000000000'+ cast(pv.IDZONA as nvarchar(10)),10)+right('0000000000'+ cast(pv.IDCONCESION as nvarchar(10)),10)+right('0000000000'+ cast(pv.IDPV as nvarchar(10)),10)+'*' as  [NAME],pv.IDZONA,pv.IDCONCESION,pv.IDPV, pv.nombre, pv.direccion, pv.municipio, clase.CP_CONCE,  " & vbCrLf)
            SQL.Append("       clase.clase, " & vbCrLf)
            SQL.Append("       pv.LONGITUD, " & vbCrLf)
            SQL.Append("       pv.LATITUD, " & vbCrLf)
            SQL.Append("               CONVERT(NUMERIC(10,0),Sum(VtasPropias))                   AS Ventas, " & vbCrLf)
            ' `Potencial` applies the same market-share scaling as the postal-code query, so the
            ' tooltip potential and the colour efficiency use one basis.
            SQL.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales) * " & frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") & "/100)  AS Potencial, " & vbCrLf)
            SQL.Append("               CONVERT(NUMERIC(10,0),Sum(potTotales))                    AS Mat_tot, " & vbCrLf)
            ' `NULLIF` turns a zero total potential into NULL, so `Cuota_Real` is NULL instead of
            ' a divide-by-zero error. For example, 30 sales over 200 potential gives 15.00.
            SQL.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0) * 100  ) AS Cuota_Real " & vbCrLf)
            SQL.Append("FROM   [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase, " & vbCrLf)
            SQL.Append("       [galvalia_2012].[dbo].[puntosventa_Redes_7] pv, [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas cuo " & vbCrLf)
            SQL.Append("WHERE  clase.CP_CONCE = pv.CP " & vbCrLf)
            If frmSeleccionRedSimulacion.sqlCpost <> "" Then SQL.Append("    AND pv.CP in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
            SQL.Append("       AND pv.empresa = '" & Replace(UserInfo.Empresa, "'", "''") & "'" & vbCrLf)
            SQL.Append("       AND pv.id_red = " & frmSeleccionRedSimulacion.id_red & vbCrLf)
            ' Rows with postal code '0' and any point whose name contains "OPEN POINT" are
            ' excluded from the layer.
            SQL.Append("       AND pv.CP <> '0' " & vbCrLf)
            SQL.Append("       AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbCrLf)
            SQL.Append("       AND clase.ID_USUARIO='" & Replace(UserInfo.IdUser, "'", "''") & "'")
            SQL.Append("       AND clase.ID_USUARIO = cuo.ID_USUARIO ")
            ' `clase = 0` selects the points shown as non-efficient. The query for efficient
            ' points is identical except that it uses `clase = 1`.
            SQL.Append("              AND clase.clase = 0 ")
            SQL.Append("              AND pv.IDZONA = cuo.IDZONA ")
            SQL.Append("              AND pv.IDCONCESION = cuo.IDCONCESION ")
            SQL.Append("              AND pv.IDPV = cuo.IDPV ")
            SQL.Append("              AND clase.Seleccion = 'Base' ")
            SQL.Append("              AND clase.Seleccion = cuo.Seleccion ")
            SQL.Append("              AND pv.CP = cuo.CP_CONCE  ")
            ' SQL Server requires every non-aggregated selected column in `GROUP BY`, so the
            ' `NAME` expression and each plain column are repeated here verbatim. Any new select
            ' column must be added in both places.
            SQL.Append("       group by '*'  ")
            SQL.Append("              + RIGHT('0000000000'+ Cast(pv.IDZONA AS NVARCHAR(10)), 10) ")
            SQL.Append("              + RIGHT('0000000000'+ Cast(pv.IDCONCESION AS NVARCHAR(10)), 10) ")
            SQL.Append("              + RIGHT('0000000000'+ Cast(pv.IDPV AS NVARCHAR(10)), 10) ")
            SQL.Append("              + '*', ")
            SQL.Append("              pv.IDZONA, ")
            SQL.Append("              pv.IDCONCESION, ")
            SQL.Append("              pv.IDPV, ")
            SQL.Append("              pv.nombre, ")
            SQL.Append("              pv.direccion, ")
            SQL.Append("              pv.municipio, ")
            SQL.Append("              clase.CP_CONCE, ")
            SQL.Append("              clase.clase, ")
            SQL.Append("              pv.LONGITUD, ")
            SQL.Append("              pv.LATITUD ")
            nl1 = WebDs.MyReader(SQL.ToString, True, "YOUR_WEBDS_PASSWORD", , UserInfo.DataBase).Tables(0)


            Dim vectorItemsLayer1 As New DevExpress.XtraMap.VectorItemsLayer()
            vectorItemsLayer1.Name = "NoEficientes"
            ' The two point layers get different `ZIndex` values so their stacking order relative
            ' to each other and to the postal-code layer is fixed.
            vectorItemsLayer1.ZIndex = -100
            vectorItemsLayer1.ItemImageIndex = 0

            With vectorItemsLayer1
                ' Fill and stroke are all transparent so only the image from `ImageCollection2` is
                ' visible for each point, including when it is highlighted.
                .HighlightedItemStyle.Fill = Color.Transparent
                .HighlightedItemStyle.Stroke = Color.Transparent
                .ItemStyle.Fill = Color.Transparent
                .ItemStyle.Stroke = Color.Transparent

            End With

            ' Each mapping copies one column of `nl1` into an item attribute under a display name.
            ' The tooltip pattern refers to those display names, not to the column names.
            Dim PV1 As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "nombre", .Name = "Nombre PV", .ValueType = DevExpress.XtraMap.FieldValueType.String}
            Dim valor1 As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "Ventas", .Name = "Matr.", .ValueType = DevExpress.XtraMap.FieldValueType.Double}
            Dim valor2 As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "Potencial", .Name = "Pot.", .ValueType = DevExpress.XtraMap.FieldValueType.Double}
            Dim valor3 As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "Cuota_Real", .Name = "%", .ValueType = DevExpress.XtraMap.FieldValueType.Double}

            dataAdapterNL1.AttributeMappings.Add(PV1)
            dataAdapterNL1.AttributeMappings.Add(valor1)
            dataAdapterNL1.AttributeMappings.Add(valor2)
            dataAdapterNL1.AttributeMappings.Add(valor3)

            ' The tripled braces in the interpolated strings produce literal `{Nombre PV}`-style
            ' tokens, which the map fills from the attributes mapped above.
            vectorItemsLayer1.ToolTipPattern = $"<b>{{{PV1.Name}}}</b>" & vbNewLine & $"Matr:{{{valor1.Name}}}  Pot:{{{valor2.Name}}}  MS:{{{valor3.Name}}}%"
            ' The adapter reads each point's position from the `LATITUD` and `LONGITUD` columns.
            ' Rows with missing coordinates cannot be placed.
            dataAdapterNL1.Mappings.Latitude = "LATITUD"
            dataAdapterNL1.Mappings.Longitude = "LONGITUD"
            vectorItemsLayer1.Data = dataAdapterNL1
            dataAdapterNL1.DataSource = nl1
            MapCtrl.Layers.Add(vectorItemsLayer1)

            'Puntos de venta EFICIENTES
            Dim dataAdapterNL2 As New DevExpress.XtraMap.ListSourceDataAdapter()
            ' A fresh builder is needed because `SQL` still holds the non-efficient query.
            SQL = New System.Text.StringBuilder("")
            SQL.Append(" SELECT '*'+right('0000000000'+ cast(pv.IDZONA as nvarchar(10)),10)+right('0000000000'+ cast(pv.IDCONCESION as nvarchar(10)),10)+right('0000000000'+ cast(pv.IDPV as nvarchar(10)),10)+'*' as  [NAME],pv.IDZONA,pv.IDCONCESION,pv.IDPV, pv.nombre, pv.direccion, pv.municipio, clase.CP_CONCE,  " & vbCrLf)
            SQL.Append("       clase.clase, " & vbCrLf)
            SQL.Append("       pv.LONGITUD, " & vbCrLf)
            SQL.Append("       pv.LATITUD, " & vbCrLf)
            SQL.Append("               CONVERT(NUMERIC(10,0),Sum(VtasPropias))                   AS Ventas, " & vbCrLf)
            SQL.Append("               CONVERT(NUMERIC(10,2),Sum(potTotales) * " & frmSeleccionRedSimulacion.marketShare.ToString.Replace(",", ".") & "/100)  AS Potencial, " & vbCrLf)
            SQL.Append("               CONVERT(NUMERIC(10,0),Sum(potTotales))                    AS Mat_tot, " & vbCrLf)
            SQL.Append("               CONVERT(NUMERIC(10,2),Sum(VtasPropias) / NULLIF(Sum(potTotales), 0) * 100  ) AS Cuota_Real " & vbCrLf)
            SQL.Append("FROM   [" & UserInfo.bbddVentas & "].dbo.EficienciaPV clase, " & vbCrLf)
            SQL.Append("       [galvalia_2012].[dbo].[puntosventa_Redes_7] pv, [" & UserInfo.bbddVentas & "].dbo.PV_Ventas_potencial_cuotas cuo " & vbCrLf)
            SQL.Append("WHERE  clase.CP_CONCE = pv.CP " & vbCrLf)
            If frmSeleccionRedSimulacion.sqlCpost <> "" Then SQL.Append("    AND pv.CP in (" & frmSeleccionRedSimulacion.sqlCpost & ") ")
            SQL.Append("       AND pv.empresa = '" & Replace(UserInfo.Empresa, "'", "''") & "'" & vbCrLf)
            SQL.Append("       AND pv.id_red = " & frmSeleccionRedSimulacion.id_red & vbCrLf)
            SQL.Append("       AND pv.CP <> '0' " & vbCrLf)
            SQL.Append("       AND pv.NOMBRE NOT LIKE '%OPEN POINT%' " & vbCrLf)
            SQL.Append("       AND clase.ID_USUARIO='" & Replace(UserInfo.IdUser, "'", "''") & "'")
            SQL.Append("       AND clase.ID_USUARIO = cuo.ID_USUARIO ")
            ' The only difference from the non-efficient query is `clase = 1`, so a point appears
            ' in at most one of the two layers for a given class value.
            SQL.Append("              AND clase.clase = 1 ")
            SQL.Append("              AND pv.IDZONA = cuo.IDZONA ")
            SQL.Append("              AND pv.IDCONCESION = cuo.IDCONCESION ")
            SQL.Append("              AND pv.IDPV = cuo.IDPV ")
            SQL.Append("              AND clase.Seleccion = 'Base' ")
            SQL.Append("              AND clase.Seleccion = cuo.Seleccion ")
            SQL.Append("              AND pv.CP = cuo.CP_CONCE  ")

            SQL.Append("       group by '*'  ")
            SQL.Append("              + RIGHT('0000000000'+ Cast(pv.IDZONA AS NVARCHAR(10)), 10) ")
            SQL.Append("              + RIGHT('0000000000'+ Cast(pv.IDCONCESION AS NVARCHAR(10)), 10) ")
            SQL.Append("              + RIGHT('0000000000'+ Cast(pv.IDPV AS NVARCHAR(10)), 10) ")
            SQL.Append("              + '*', ")
            SQL.Append("              pv.IDZONA, ")
            SQL.Append("              pv.IDCONCESION, ")
            SQL.Append("              pv.IDPV, ")
            SQL.Append("              pv.nombre, ")
            SQL.Append("              pv.direccion, ")
            SQL.Append("              pv.municipio, ")
            SQL.Append("              clase.CP_CONCE, ")
            SQL.Append("              clase.clase, ")
            SQL.Append("              pv.LONGITUD, ")
            SQL.Append("              pv.LATITUD ")
            ' The result is bound to a second adapter and layer in exactly the same way as `nl1`,
            ' with image index 1 in place of 0.
            nl2 = WebDs.MyReader(SQL.ToString, True, "YOUR_WEBDS_PASSWORD", , UserInfo.DataBase).Tables(0)


            Dim vectorItemsLayer2 As New DevExpress.XtraMap.VectorItemsLayer()
            vectorItemsLayer2.Name = "Eficientes"
            vectorItemsLayer2.ZIndex = -1


            vectorItemsLayer2.ItemImageIndex = 1

            With vectorItemsLayer2
                .HighlightedItemStyle.Fill = Color.Transparent
                .HighlightedItemStyle.Stroke = Color.Transparent
                .ItemStyle.Fill = Color.Transparent
                .ItemStyle.Stroke = Color.Transparent

            End With

            Dim PV2 As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "nombre", .Name = "Nombre PV", .ValueType = DevExpress.XtraMap.FieldValueType.String}
            Dim valor1b As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "Ventas", .Name = "Matr.", .ValueType = DevExpress.XtraMap.FieldValueType.Double}
            Dim valor2b As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "Potencial", .Name = "Pot.", .ValueType = DevExpress.XtraMap.FieldValueType.Double}
            Dim valor3b As New DevExpress.XtraMap.MapItemAttributeMapping() With {.Member = "Cuota_Real", .Name = "%", .ValueType = DevExpress.XtraMap.FieldValueType.Double}

            dataAdapterNL2.AttributeMappings.Add(PV2)
            dataAdapterNL2.AttributeMappings.Add(valor1b)
            dataAdapterNL2.AttributeMappings.Add(valor2b)
            dataAdapterNL2.AttributeMappings.Add(valor3b)

            vectorItemsLayer2.ToolTipPattern = $"<b>{{{PV2.Name}}}</b>" & vbNewLine & $"Matr:{{{valor1b.Name}}}  Pot:{{{valor2b.Name}}}  MS:{{{valor3b.Name}}}%"
            dataAdapterNL2.Mappings.Latitude = "LATITUD"
            dataAdapterNL2.Mappings.Longitude = "LONGITUD"
            vectorItemsLayer2.Data = dataAdapterNL2
            dataAdapterNL2.DataSource = nl2
            MapCtrl.Layers.Add(vectorItemsLayer2)

        Catch ex As Exception
            XtraMessageBox.Show("Error generando mapa: " & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK)
        End Try
        ' These two lines run after both success and a caught error, so the progress dialog is
        ' closed and the cursor reset either way.
        frmProgressDialog.Close()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the three colour bands as (min, max, colour) tuples and, as a side effect, replaces
    ''' the map legend with matching entries. An efficiency of 0.75 falls in the middle band and is
    ''' labelled "CP Mejorable". A value of 1.2 falls in the top band and is labelled "CP
    ''' Eficiente".
    ''' </summary>
    Private Function tramosColoresCodigosPostales(ByVal MapCtrl As DevExpress.XtraMap.MapControl, ByVal layerName As String) As List(Of System.Tuple(Of Single, Single, Color))


        Dim tramos As New List(Of System.Tuple(Of Single, Single, Color))
        Dim colorLeyenda As New List(Of DevExpress.XtraMap.ColorLegendItem)

        'Los Tuple se interpretan de la siguiente manera:
        'Valor Minimo, Valor maximo, Color
        tramos.Add(New System.Tuple(Of Single, Single, Color)(0, 0.499999, Color.FromArgb(200, 255, 255, 255)))
        tramos.Add(New System.Tuple(Of Single, Single, Color)(0.5, 0.999999, Color.FromArgb(200, 210, 171, 171)))
        tramos.Add(New System.Tuple(Of Single, Single, Color)(1, 100000000, Color.FromArgb(200, 125, 74, 74)))


        ' Legend items repeat the band colours one to one. Changing a band colour requires the
        ' same change here, or the legend will not match the map.
        colorLeyenda.Add(New DevExpress.XtraMap.ColorLegendItem() With {.Color = Color.FromArgb(200, 255, 255, 255), .Text = "CP Ineficiente"})
        colorLeyenda.Add(New DevExpress.XtraMap.ColorLegendItem() With {.Color = Color.FromArgb(200, 210, 171, 171), .Text = "CP Mejorable"})
        colorLeyenda.Add(New DevExpress.XtraMap.ColorLegendItem() With {.Color = Color.FromArgb(200, 125, 74, 74), .Text = "CP Eficiente"})

        ' Removes the previous legend only when exactly one exists, so repeated rebuilds with a
        ' single legend do not stack legends.
        If MapCtrl.Legends.Count = 1 Then
            MapCtrl.Legends.RemoveAt(0)
        End If

        _MapControlManager.MostrarLeyenda(MapCtrl, layerName, "Eficiencia CP", "", New Font("Lucida Sans", 10, FontStyle.Bold), New Font("Lucida Sans", 9, FontStyle.Regular), colorLeyenda)
        Return tramos
    End Function
    ''' <summary>
    ''' Converts each value in the named column to `Decimal`. A value that `CType` cannot convert,
    ''' such as `DBNull`, throws, and the exception is rethrown unchanged to the caller.
    ''' </summary>
    Private Function dataTableToListaDecimal(ByVal dt As DataTable, ByVal columnaValor As String) As List(Of Decimal)
        Try
            Dim listaDecimales As New List(Of Decimal)

            For Each fila As DataRow In dt.Rows
                listaDecimales.Add(CType(fila.Item(columnaValor), Decimal))
            Next

            Return listaDecimales
        Catch ex As Exception
            Throw
        End Try


    End Function
    ''' <summary>
    ''' Chooses stroke settings per layer name and toggles the Bing, postal-code or concession
    ''' layer. `definirBoundaries` is applied only when a toggle reports that the layer is now
    ''' showing. The optional `bbDd` and `idRed` arguments are not read; the concession case takes
    ''' its network id from `frmSeleccionRedSimulacion`.
    ''' </summary>
    Sub mostrarTerritorios(nombreTerritorio As String, Optional bbDd As String = "", Optional idRed As String = "")

        Dim MostrandoMapaActual As Boolean = False
        ' `New Color` is `Color.Empty`, which makes `definirBoundaries` fall back to its grey
        ' default for the postal-code case.
        Dim strokeColor As Color = New Color
        Dim strokeWidth As Integer = 1

        Cursor.Current = Cursors.WaitCursor
        MapCtrl.EnableAnimation = False

        Try

            'Recargamos las capas necesarias dependiendo del boton que se ha clicado
            Select Case nombreTerritorio
                Case NombreCapa.Bing : toggleTerritorioBing(MapCtrl)
                Case NombreCapa.CodPostales : MostrandoMapaActual = toggleTerritorioCodPostales(MapCtrl)
                Case NombreCapa.Concesiones
                    MostrandoMapaActual = toggleTerritorioConcesiones(MapCtrl, "GALVALIA_2012", frmSeleccionRedSimulacion.id_red)
                    strokeColor = Color.Black
                    strokeWidth = 1
                Case NombreCapa.Municipios
                    strokeColor = Color.Blue
                    strokeWidth = 1
                Case NombreCapa.Provincias
                    strokeColor = Color.Black
                    strokeWidth = 4
                Case NombreCapa.PuntosDeVenta
                    strokeColor = Color.DarkGreen
                    strokeWidth = 1
                Case NombreCapa.Regiones
                    strokeColor = Color.Navy
                    strokeWidth = 2
                Case NombreCapa.Zonas
                    strokeColor = Color.Maroon
                    strokeWidth = 2

            End Select
            ' `MostrandoMapaActual` is set only by the postal-code and concession cases. For every
            ' other case it stays `False`, so the colours chosen above are not applied here.
            If MostrandoMapaActual Then
                definirBoundaries(MapCtrl, nombreTerritorio, strokeWidth, strokeColor)
                MapCtrl.Refresh()
            End If
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default

        End Try
    End Sub

    Private Sub territorioConcesiones_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles territorioConcesiones.ElementClick
        mostrarTerritorios(nombreTerritorio:=NombreCapa.Concesiones)
    End Sub


    ''' <summary>
    ''' Applies stroke and selection styles to the first vector layer whose name equals
    ''' `nombreCapa`, then stops. If no layer matches, nothing changes. An empty colour is replaced
    ''' by a translucent grey before use.
    ''' </summary>
    Private Sub definirBoundaries(ByRef mapCtrl As DevExpress.XtraMap.MapControl, nombreCapa As String, Optional strokeWidth As Integer = 1, Optional strokeColor As Color = Nothing)
        Try

            Dim layerToModify As DevExpress.XtraMap.VectorItemsLayer = Nothing

            If strokeColor = Color.Empty Then
                strokeColor = Color.FromArgb(45, 137, 131, 131)
            End If

            For Each l In mapCtrl.Layers
                layerToModify = TryCast(l, DevExpress.XtraMap.VectorItemsLayer)
                If layerToModify IsNot Nothing AndAlso layerToModify.Name = nombreCapa Then
                    With layerToModify
                        .ItemStyle.Stroke = strokeColor
                        .ItemStyle.StrokeWidth = strokeWidth
                        ' Selected items get a semi-transparent red fill and an opaque grey
                        ' border, whatever stroke was passed in.
                        .SelectedItemStyle.Fill = Color.FromArgb(100, 255, 0, 0)
                        .SelectedItemStyle.Stroke = Color.FromArgb(255, 137, 131, 131)
                    End With
                    Exit For
                End If
            Next
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Removes the Bing map if it is present and switches borders to light grey; otherwise it adds
    ''' the map and uses black borders. The new colour and a width of 2 are then applied to every
    ''' vector layer except the postal-code layer, which includes the two point layers.
    ''' </summary>
    Private Sub toggleTerritorioBing(ByRef MapCtrl As DevExpress.XtraMap.MapControl)
        Dim bordesColor As Color = Color.Black
        'CAMBIO DE LOS BORDES SI EMTRAMOS EN VISTA AEREA O DE MAPA
        If Me._MapControlManager.HayMapaBing(MapCtrl) Then
            Me._MapControlManager.QuitarMapaBing(MapCtrl)
            bordesColor = Color.FromArgb(229, 229, 229)
        Else
            Me._MapControlManager.AñadirMapaBing(MapCtrl, True)
        End If
        'Cada vez que se añade o quita un mapa de Bing se ponen los bordes blancos, para cambiar los marcos de cada capa hay que llamar a UserC_Mapas.CambiarVistaMapa(MapCtrl, True, gridView1)
        Dim vectorLayer As DevExpress.XtraMap.VectorItemsLayer = Nothing
        For Each l In MapCtrl.Layers
            vectorLayer = TryCast(l, DevExpress.XtraMap.VectorItemsLayer)
            If vectorLayer IsNot Nothing AndAlso vectorLayer.Name <> NombreCapa.CodPostales Then
                vectorLayer.ItemStyle.Stroke = bordesColor
                vectorLayer.ItemStyle.StrokeWidth = 2
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the concession layer if it is present and returns `False`. Otherwise it loads the
    ''' layer for the given database and network and returns `True`, so the caller styles borders
    ''' only when the layer has just appeared. `CInt(idRed)` throws if the id is not numeric.
    ''' </summary>
    Private Function toggleTerritorioConcesiones(ByRef MapCtrl As DevExpress.XtraMap.MapControl, bbDd As String, idRed As String) As Boolean

        Dim MostrandoMapaActual As Boolean = False

        If Me._MapControlManager.HayCapa(MapCtrl, NombreCapa.Concesiones) Then
            Me._MapaManager.QuitarMapas(MapCtrl, NombreCapa.Concesiones)
        ElseIf Not Me._MapControlManager.HayCapa(MapCtrl, NombreCapa.Concesiones) Then

            MostrandoMapaActual = True
            Me._MapaManager.MostrarMapaConcesiones(MapCtrl, NombreCapa.Concesiones, New MapaConcesionRequest With {.BBDD = bbDd, .IdRed = CInt(idRed)}, Color.DarkBlue)

        Else
            Me._MapaManager.QuitarMapas(MapCtrl, NombreCapa.Concesiones)
        End If
        Return MostrandoMapaActual
    End Function

End Class
