Imports System.Reflection
Imports DevExpress.XtraMap

''' <summary>frmMapas' selection panel UC_SeleccionDR: "Aplicar" (a detail tile) builds the user's map data from the registrations and colours the map.</summary>
Public Class SeleccionDRTests

    ''' <summary>
    ''' Builds a brand with two versions, a one-region network over Soria and Teruel and four
    ''' registrations, then drives frmMapas through the VN selection, a brand tile and the province
    ''' detail, checking each province's value and fill. A second apply after narrowing to Soria
    ''' checks that the layer is rebuilt. The Finally block removes everything inserted and puts
    ''' back the user's palettes and network id.
    ''' </summary>
    <Fact>
    Public Sub Aplicar_Provincias_ColoreaCadaProvinciaConElColorDelRangoDeSusMatriculaciones()
        Inicio.Usuario()
        ' Two versions of a brand of this run, in the user's segmentation.
        Dim marca As String = Datos.Unico("Marca")
        ' Two PRICARIDs of one brand, so each province total adds the registrations of both
        ' versions.
        Dim p1 As String = Datos.Unico("P"), p2 As String = Datos.Unico("P")
        For Each p As String In {p1, p2}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, @p1, 'M')", p, marca)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, @p1, 'Turismos', 'C', 'C1')", p, UserInfo.idSeg)
        Next
        ' The user's network: a region holding Soria and Teruel, one point of sale with the whole of each postal code.
        Dim empresa As String = UserInfo.Red, nombreRed As String = Datos.Unico("Red")
        ' The insert returns no id, so the next line finds the network again by its unique name.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, CARPETA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES (@p0, 'Pruebas', @p1, 1, 0)", empresa, nombreRed)
        Dim red As String = CStr(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombreRed).Rows(0)(0))
        ' One random id serves as region, arma, zone, dealer and point of sale, so every level of
        ' the network hierarchy chains through the same value.
        Dim idRegion As Integer = New Random().Next(100000, 999999)
        Dim region As String = Datos.Unico("Region"), muni As String = Datos.Unico("Muni")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_Redes_7 (ID_RED, EMPRESA, IDREGION, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", red, empresa, idRegion, region)
        ' Every level repeats ID_RED and EMPRESA, so the Finally loop can delete each level by
        ' ID_RED alone.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_Redes_7 (ID_RED, EMPRESA, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, 'AM')", red, empresa, idRegion)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_Redes_7 (ID_RED, EMPRESA, IDZONA, NOMBRE, IDARMA) VALUES (@p0, @p1, @p2, 'Zona', @p2)", red, empresa, idRegion)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, NOMBRE, IDARMA) VALUES (@p0, @p1, @p2, @p2, 'Conc', @p2)", red, empresa, idRegion)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPV, NOMBRE, IDARMA) VALUES (@p0, @p1, @p2, @p2, @p2, 'PV', @p2)", red, empresa, idRegion)
        ' Each entry packs province code, name and one postal code: "42|Soria|42001" splits into
        ' c(0)=42, c(1)=Soria, c(2)=42001.
        For Each prov In {"42|Soria|42001", "44|Teruel|44001"}
            Dim c As String() = prov.Split("|"c)
            ' Ties each province to the test region by IDREGION and IDPROV.
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Idr_idp_Redes_7 (ID_RED, EMPRESA, IDREGION, IDPROV) VALUES (@p0, @p1, @p2, @p3)", red, empresa, idRegion, c(0))
            ' Both rows use the same muni, which the registration lambda also captures, so
            ' registrations and network rows share the municipality.
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, @p2, @p2, @p3, @p4, @p5, @p2, 100, @p2)", red, empresa, idRegion, c(0), muni, c(2))
            ' Provinces of the user (shared settings, kept).
            Datos.Sql.Run("IF NOT EXISTS (SELECT 1 FROM administracionOnline.dbo.usrProvinciasOnline WHERE IdUser = @p2 AND idprov = @p0) INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", c(0), c(1), UserInfo.IdUser, UserInfo.PassUser, UserInfo.DataBase, UserInfo.Product)
        Next
        ' IF NOT EXISTS lets repeated runs share one channel row, which is left in place like the
        ' provinces; its 'Particular' canal and subcanal match what every registration below uses.
        Datos.Sql.Run("IF NOT EXISTS (SELECT 1 FROM administracionOnline.dbo.CANAL_SUBCANAL WHERE product = @p0 AND canal = 'Particular' AND DESGSUBCANAL = 'Particular' AND RENTING = 'N') " &
                      "INSERT INTO administracionOnline.dbo.CANAL_SUBCANAL (canal, RENTING, subcanal, product, DESGSUBCANAL) VALUES ('Particular', 'N', 'Particular', @p0, 'Particular')", UserInfo.Product)
        ' Inserts one registration. mmes carries the count that is summed per province, and mmesa
        ' is fixed at 0. Note the parameter order: @p4 is the postal code for cpost and @p5 is the
        ' captured muni for nmuni.
        Dim matricula = Sub(p As String, fecha As Date, idprov As Integer, cp As Integer, mmes As Double)
                            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_s (PRICARID, fecha, mmes, mmesa, idprov, nmuni, cpost, CANALES, SUBCANAL, TIPO_DATO) " &
                                          "VALUES (@p0, @p1, @p2, 0, @p3, @p5, @p4, 'Particular', 'Particular', 'N')", p, fecha, mmes, idprov, cp, muni)
                        End Sub
        matricula(p1, New Date(2023, 3, 1), 42, 42001, 2)
        matricula(p2, New Date(2023, 4, 1), 42, 42001, 3)
        ' Teruel's single row of 20 is the largest total, so it sets the top of the second range.
        matricula(p1, New Date(2023, 5, 1), 44, 44001, 20)
        matricula(p2, New Date(2022, 5, 1), 42, 42001, 50)   ' before the chosen months
        ' The user's palettes: the first two colours of the first one colour two ranges.
        Dim paletasUsuario As DataTable = Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = @p0", UserInfo.IdUser)
        ' The old rows are kept in paletasUsuario and deleted, so the user has only the test
        ' palette. The Finally block writes them back.
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = @p0", UserInfo.IdUser)
        ' The same nine-colour string goes into all four palette columns, so whichever one the
        ' range editor reads, its first two colours are #C00000 and #00A000.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.GIS_usrPaletas (IdUser, Password, Paleta_1, Paleta_2, Paleta_3, Paleta_Custom) VALUES (@p0, @p1, @p2, @p2, @p2, @p2)",
                      UserInfo.IdUser, UserInfo.PassUser, "#C00000,#00A000,#0000C0,#101010,#202020,#303030,#404040,#505050,#606060")
        ' The map form reads UserInfo.idRed, so it is pointed at the test network here and
        ' restored first in Finally.
        Dim redUsuario As String = UserInfo.idRed
        UserInfo.idRed = red

        ' The Try starts only after the shared settings are changed, so Finally always undoes
        ' them.
        Try
            ' Dialogos and Rangos are created before the form, so both are active while it runs.
            ' Using disposes the form first, then Rangos, then Dialogos.
            Using dialogos As New Dialogos(), rangos As New Rangos(), f As SIMMIX_MAP.frmMapas = ZENVORIO.Tests.Cubo.Predeterminado(Of SIMMIX_MAP.frmMapas)()
                f.Show()
                ' "Selección de datos › VN": all of 2023, the region, registrations of the brand, detail by province.
                Pulsar(f.NavVN)
                ' Lets pending messages run so the selection panel is filled before its lists are
                ' read.
                Application.DoEvents()
                Dim uc = f.UC_SeleccionDR1
                Elegir(uc.Dev_LstAñoDesde, 2023) : Elegir(uc.Dev_LstMesDesde, uc.Dev_LstMesDesde.Items(0))
                Elegir(uc.Dev_LstAñoHasta, 2023) : Elegir(uc.Dev_LstMesHasta, uc.Dev_LstMesHasta.Items(11))
                ' Region items carry a prefix, so the item is matched by its ending, the unique
                ' region name; Single fails if none or several match.
                Elegir(uc.Dev_LstRegiones, uc.Dev_LstRegiones.Items.Cast(Of Object)().Single(Function(i) i.ToString().EndsWith(region)))
                Pulsar(uc.MapaMatr)
                Dim datosMapa = uc.UC_SelectorDatosMapa1
                ' Switching to the brand page and pumping messages fills the tile grid before it
                ' is searched.
                datosMapa.NavPane.SelectedPage = datosMapa.PageMarca
                Application.DoEvents()
                Dim tiles As DataGridView = Todos(datosMapa.PageMarca).OfType(Of DataGridView)().First()
                Dim fila As Integer = tiles.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = marca).Index
                ' Scrolling the row into view matters because GetCellDisplayRectangle returns an
                ' empty rectangle for a cell that is not displayed.
                tiles.FirstDisplayedScrollingRowIndex = fila
                Dim tile As Rectangle = tiles.GetCellDisplayRectangle(0, fila, False)
                ' Calls the non-public OnClick with a left-button MouseEventArgs 2 px inside the
                ' cell, as a real click on that tile would.
                GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tiles, {New MouseEventArgs(MouseButtons.Left, 1, tile.X + 2, tile.Y + 2, 0)})
                ' During this apply the Rangos timer adds a range and closes the editor. Dialogos
                ' then must have recorded no message text.
                Pulsar(uc.DetalleProvincias)
                Assert.Empty(dialogos.Textos)

                ' Soria 2 + 3 = 5, Teruel 20: ranges 5-12.5 and 12.5-20 in the palette's first two colours; other provinces unfilled.
                Dim capa = CType(f.MapCtrl.Layers.Item(NombreCapa.Provincias), VectorItemsLayer)
                ' Finds a province shape by its CODPROV attribute. The lambda reads the captured
                ' capa variable, so the reassignment further down makes it search the rebuilt
                ' layer.
                Dim provincia = Function(codigo As String) CType(CType(capa.Data, ShapefileDataAdapter).Items.First(Function(i) CStr(i.Attributes("CODPROV").Value) = codigo), MapPath)
                Assert.Equal(5.0, CDbl(provincia("42").Attributes("Valor").Value))
                Assert.Equal(ColorTranslator.FromHtml("#C00000").ToArgb(), provincia("42").Fill.ToArgb())
                Assert.Equal(20.0, CDbl(provincia("44").Attributes("Valor").Value))
                Assert.Equal(ColorTranslator.FromHtml("#00A000").ToArgb(), provincia("44").Fill.ToArgb())
                ' Province 28 has no registrations in this data, so it keeps a transparent fill.
                Assert.Equal(Color.Transparent, provincia("28").Fill)

                ' The user narrows the selection to Soria and applies again: the map data are built anew, Teruel left unfilled.
                Elegir(uc.Dev_LstProvincia, uc.Dev_LstProvincia.Items.Cast(Of Object)().Single(Function(i) i.ToString().EndsWith("Soria")))
                Pulsar(uc.DetalleProvincias)
                ' The layer is fetched again because applying builds the map data anew.
                capa = CType(f.MapCtrl.Layers.Item(NombreCapa.Provincias), VectorItemsLayer)
                Assert.Equal(Color.Transparent, provincia("44").Fill)
                Assert.Equal(ColorTranslator.FromHtml("#C00000").ToArgb(), provincia("42").Fill.ToArgb())
                ' Closed as the user does: the range editor is left to load the next map's palettes and data.
                f.Close()
            End Using
        Finally
            UserInfo.idRed = redUsuario
            ' The rows are deleted and then reinserted, so the user ends with exactly the saved
            ' palettes.
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = @p0", UserInfo.IdUser)
            For Each r As DataRow In paletasUsuario.Rows
                ' ItemArray passes each saved row's values as @p0–@p5, which relies on SELECT *
                ' returning exactly these six columns in this order.
                Datos.Sql.Run("INSERT INTO administracionOnline.dbo.GIS_usrPaletas (IdUser, Password, Paleta_1, Paleta_2, Paleta_3, Paleta_Custom) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", r.ItemArray)
            Next
            ' Removes the map data the apply stored for this brand under the user's IDUNICO.
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrDatosMapas WHERE IDUNICO = @p0 AND MARCA = @p1", UserInfo.IdUnico, marca)
            ' The dependent levels come first and Redes_7 last.
            For Each tabla As String In {"Region_Redes_7", "Arma_Redes_7", "Zona_Redes_7", "Concesion_Redes_7", "PuntosVenta_Redes_7", "Idr_idp_Redes_7", "Red_Redes_7", "Redes_7"}
                Datos.Sql.Run("DELETE FROM galvalia_2012.dbo." & tabla & " WHERE ID_RED = @p0", red)
            Next
            ' Registrations and segmentation rows go before DATOS, the rows they refer to by
            ' PRICARID.
            For Each tabla As String In {"matrix_s", "SEG_ID_SEGMENTACIONES", "DATOS"}
                Datos.Sql.Run("DELETE FROM galvalia_2012.dbo." & tabla & " WHERE PRICARID IN (@p0, @p1)", p1, p2)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Stores a BODYTYPE group, checks its grid row, types a new name and clicks Editar, then reads
    ''' the stored Sel under the new name.
    ''' </summary>
    <Fact>
    Public Sub Agrupados_Editar_GuardaElAgrupadoConSuNuevoNombreYSusElementos()
        Inicio.Usuario()
        ' A body-type group of this run: the user renames it with "Editar".
        Dim nombre As String = Datos.Unico("Agr"), nuevo As String = Datos.Unico("Agr")
        ' Sel holds a CASE branch and items holds the quoted list. For a name N, Sel is ` WHEN
        ' bodytype in  ("COUPE","SUV") THEN "N"`.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrTramosOnline (IdUser, PassUser, Product, BbDd, Tipo, Id, Sel, Desde, Hasta, items) VALUES (@p0, @p1, @p2, @p3, 'BODYTYPE', @p4, @p5, 0, 0, @p6)",
                      UserInfo.IdUser, UserInfo.PassUser, UserInfo.Product, UserInfo.DataBase, nombre, " WHEN bodytype in  (""COUPE"",""SUV"") THEN """ & nombre & """", """COUPE"",""SUV""")
        Try
            Using dialogos As New Dialogos(), f As New frmAgrupados With {.tipoAgrupado = "BODYTYPE"}
                f.Show()
                ' Ticks the group's Check cell in the grid's bound DataSet, the row Editar acts
                ' on.
                CType(f.Grid1.DataSource, DataSet).Tables("Table").Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("Agrupado")) = nombre)("Check") = True
                f.txtNombreAgrupado.Text = nuevo
                ' The toolbar item whose Tag is BtnEditar is the visible button, and PerformClick
                ' raises its click.
                Todos(f).OfType(Of ToolStrip)().SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)()).First(Function(i) i.Tag Is f.BtnEditar).PerformClick()
            End Using
            ' Rows(0) throws if nothing was stored under the new name, which fails the test.
            Dim sel As String = CStr(Datos.Sql.Tabla("SELECT Sel FROM administracionOnline.dbo.usrTramosOnline WHERE IdUser = @p0 AND Id = @p1", UserInfo.IdUser, nuevo).Rows(0)(0))
            ' Its body types stay in the stored selection, under the new name.
            Assert.Contains("(""COUPE"",""SUV"")", sel)
            Assert.EndsWith("THEN """ & nuevo & """", sel)
        Finally
            ' Both names are deleted, so cleanup works whether or not the rename happened.
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrTramosOnline WHERE IdUser = @p0 AND Id IN (@p1, @p2)", UserInfo.IdUser, nombre, nuevo)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps in a model rename batch, loads the brands and picks the test brand, then expects its
    ''' model list to show only the renamed model.
    ''' </summary>
    <Fact>
    Public Sub Marca_ConModelosRenombradosDeLaEmpresa_RellenaLosModelosConSuNuevoNombre()
        Inicio.Usuario()
        ' A brand of this run with one model, and the company's rename of that model (the batch ComprobarModelosUsuario builds at login).
        Dim marca As String = Datos.Unico("Marca"), p As String = Datos.Unico("P")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, @p1, 'Viejo')", p, marca)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, @p1, 'Turismos', 'C', 'C1')", p, UserInfo.idSeg)
        Dim modelosUsuario As String = UserInfo.strUpdateModelos
        ' The batch renames Viejo to Nuevo for this brand only. The previous value is restored in
        ' Finally.
        UserInfo.strUpdateModelos = "UPDATE #datosD SET modelo='Nuevo' WHERE marca = '" & marca & "' AND modelo = 'Viejo' "
        Try
            Using dialogos As New Dialogos(), f As SIMMIX_MAP.frmMapas = ZENVORIO.Tests.Cubo.Predeterminado(Of SIMMIX_MAP.frmMapas)()
                f.Show()
                Pulsar(f.NavVN)
                Application.DoEvents()
                Dim uc = f.UC_SeleccionDR1
                ' The user clicks the brands' group to load them, then picks the brand.
                GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(uc.GrpMarca, {EventArgs.Empty})
                Elegir(uc.Dev_LstMarca, marca)
                Application.DoEvents()
                ' A text starting "Error rellenando combos" would mean filling the lists failed.
                Assert.DoesNotContain(dialogos.Textos, Function(t) t.StartsWith("Error rellenando combos"))
                ' Exactly one item, so Viejo must not remain next to Nuevo.
                Assert.Equal({"Nuevo"}, uc.Dev_LstModelo.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
                f.Close()
            End Using
        Finally
            UserInfo.strUpdateModelos = modelosUsuario
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.SEG_ID_SEGMENTACIONES WHERE PRICARID = @p0", p)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.DATOS WHERE PRICARID = @p0", p)
        End Try
    End Sub

    ''' <summary>The user clicks the item in the list.</summary>
    Private Shared Sub Elegir(lista As DevExpress.XtraEditors.ListBoxControl, valor As Object)
        ' Selects the item, then raises the non-public OnMouseUp, so handlers bound to a mouse
        ' release run as on a real click.
        lista.SetSelected(lista.Items.IndexOf(valor), True)
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lista, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    Private Shared Sub Pulsar(elemento As Object)
        ' Looks up RaiseClick on the runtime type; if the object has none, GetMethod returns
        ' Nothing and the call throws.
        elemento.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(elemento, Nothing)
    End Sub

    ''' <summary>
    ''' Depth-first, pre-order: yields each child and then all of its descendants before the next
    ''' child.
    ''' </summary>
    Private Shared Iterator Function Todos(c As Control) As IEnumerable(Of Control)
        For Each h As Control In c.Controls
            Yield h
            For Each n As Control In Todos(h)
                Yield n
            Next
        Next
    End Function

    ''' <summary>The ranges and colours dialog frmMapas shows before colouring: the user adds a second range and closes it.</summary>
    Private Class Rangos
        Implements IDisposable

        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, so it still fires while the form runs its
        ''' own message loop or a modal dialog.
        ''' </summary>
        Private WithEvents reloj As New Timer With {.Interval = 200}

        Friend Sub New()
            reloj.Start()
        End Sub

        Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
            ' ToList copies OpenForms first, because closing a form changes that collection during
            ' the loop.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Dim panel = f.Controls.OfType(Of ListaToTramos.UC_EdTramosMapa)().FirstOrDefault()
                If panel Is Nothing Then Continue For
                ' Adds one range per tick, giving the second range the colour test expects, then
                ' closes the dialog.
                Todos(panel).OfType(Of Button)().First(Function(b) b.Name = "sbAdd").PerformClick()
                f.Close()
            Next
        End Sub

        ''' <summary>
        ''' Stopping before disposing ensures no tick reaches a form after the test ends.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            reloj.Stop()
            reloj.Dispose()
        End Sub
    End Class

End Class
