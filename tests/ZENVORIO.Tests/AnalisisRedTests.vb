Imports DevExpress.XtraPivotGrid

''' <summary>
''' The network analysis by sales shares (frmSeleccionRedSimulacion, Generar): each brand's market and network share,
''' and each postal code's travel time from the user's nearest point of sale in frmAnalisisRedCuota; the simulation
''' (Simulación) and its result screen frmAnalisisRedSimulacionCuota.
''' </summary>
Public Class AnalisisRedTests
    Implements IDisposable

    Private ReadOnly azar As New Random()
    Private ReadOnly empresa As String, bd As String
    Private ReadOnly nprov As String = Datos.Unico("Prov"), muni As String = Datos.Unico("Muni")
    Private ReadOnly prov As Integer, cpA As Integer = azar.Next(60000, 89990), cpB As Integer = cpA + 1, cpC As Integer = cpA + 2
    Private ReadOnly comp As String = Datos.Unico("COMP").ToUpper(), otra As String = Datos.Unico("OTRA").ToUpper()
    Private ReadOnly mercado As String = Datos.Unico("Merc"), subcanal As String = Datos.Unico("Sub"), nombreRed As String = Datos.Unico("Red")
    Private ReadOnly pvA As String = Datos.Unico("PV A "), pvB As String = Datos.Unico("PV B ")
    Private red As Integer = 0, seg As Integer = 0, segPropia As Boolean = False, pricarids As New List(Of String)

    ''' <summary>
    ''' The user's network and a month's registrations in a province of the test's own (one of 9 to 27, which the
    ''' simulation walks and no other test or earlier run holds): point of sale A serves postal codes A and C, B serves B.
    ''' </summary>
    Public Sub New()
        Inicio.Usuario()
        empresa = UserInfo.Empresa : bd = UserInfo.DataBase
        prov = Enumerable.Range(9, 19).OrderBy(Function(p) azar.Next()).First(Function(p) Datos.Sql.Tabla("SELECT IdProv FROM administracionOnline.dbo.ProvinciasDefaultOnline WHERE IdProv = @p0", p).Rows.Count = 0)
        ' The last closed month: the newest sale sets the analysis' dates.
        Dim mes As Date = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
        Try
            ' The company's segmentation (the first one it has, else one of this test's).
            segPropia = Datos.Sql.Tabla("SELECT SEG_ID FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0", empresa).Rows.Count = 0
            If segPropia Then Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SegmentacionOficial_Empresa (empresa, SEG_ID) VALUES (@p0, @p1)", empresa, azar.Next(100000, 999999))
            seg = CInt(Datos.Sql.Tabla("SELECT SEG_ID FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0", empresa).Rows(0)(0))
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrOpcionesOnline (IdUser, PassUser, Product, BbDd, Tipo, VALOR) VALUES (@p0, @p1, @p2, @p2, 'MERCADOS', @p3)", UserInfo.IdUser, UserInfo.PassUser, bd, mercado)
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.CANAL_SUBCANAL (canal, RENTING, subcanal, product, DESGSUBCANAL) VALUES ('Particulares', 'N', 'P | Particular Uso Privado', @p0, @p1)", bd, subcanal)
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrMarcasCompetenciaOnline (MARCA, IdUser, PassUser, Product, BbDd) VALUES (@p0, @p1, @p2, @p3, @p3)", comp, UserInfo.IdUser, UserInfo.PassUser, bd)
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (@p0, @p1)", prov, nprov)
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES (@p0, @p1, @p2, @p3, @p4, @p4)", CStr(prov), nprov, UserInfo.IdUser, UserInfo.PassUser, bd)
            ' The dealers of the province: the competitor's two (one for used cars only), another brand's one.
            For Each d In {New With {.marca = comp, .vn = "X", .vo = ""}, New With {.marca = comp, .vn = "", .vo = "X"}, New With {.marca = otra, .vn = CStr(Nothing), .vo = CStr(Nothing)}}
                Datos.Sql.Run("INSERT INTO GEO_REDES.dbo.REDES (MARCA, PRODUCT, PROVINCIA, VN, VO, PV) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", d.marca, bd, nprov, If(d.vn, DBNull.Value), If(d.vo, DBNull.Value), If(d.vn Is Nothing, DBNull.Value, CObj("")))
            Next
            ' The user's network: one region, zone and concession; point of sale A serves postal codes A and C, B serves B.
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombreRed)
            red = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombreRed).Rows(0)(0))
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_Redes_7 (ID_RED, EMPRESA, IDREGION, NOMBRE) VALUES (@p0, @p1, 0, 'España')", red, empresa)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Idr_idp_Redes_7 (ID_RED, EMPRESA, IDREGION, IDPROV) VALUES (@p0, @p1, 0, @p2)", red, empresa, prov)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_Redes_7 (ID_RED, EMPRESA, IDZONA, NOMBRE, IDARMA) VALUES (@p0, @p1, 1, 'Zona', 1)", red, empresa)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, NOMBRE, CODCONCESION, OPEN_POINT, IDARMA) VALUES (@p0, @p1, 1, 1, 'Conc', 'C1', 0, 1)", red, empresa)
            For Each punto In {New With {.id = 1, .nombre = pvA, .cp = cpA}, New With {.id = 2, .nombre = pvB, .cp = cpB}}
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPV, NOMBRE, CP, CODPV, IDARMA) VALUES (@p0, @p1, 1, 1, @p2, @p3, @p4, @p2, 1)", red, empresa, punto.id, punto.nombre, CStr(punto.cp))
            Next
            For Each cp In {New With {.cp = cpA, .punto = 1}, New With {.cp = cpB, .punto = 2}, New With {.cp = cpC, .punto = 1}}
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 1, 1, @p2, @p3, @p4, @p5, 100, 1)", red, empresa, prov, muni, cp.cp, cp.punto)
                Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, PROVINCIA, POB) VALUES (@p0, @p1, @p2, @p3, 1000)", CStr(prov), muni, cp.cp, nprov)
            Next
            ' Driving minutes: C is 20 from A but 8 from B, so B is C's nearest point of sale.
            For Each ruta As Integer() In {({cpA, cpA, 0}), ({cpB, cpB, 0}), ({cpA, cpB, 15}), ({cpB, cpA, 15}), ({cpA, cpC, 20}), ({cpB, cpC, 8})}
                Datos.Sql.Run("INSERT INTO administracionOnline.dbo.RUTAS_CP (CP_START, CP_END, TIEMPO) VALUES (@p0, @p1, @p2)", ruta(0), ruta(1), ruta(2))
            Next
            ' Registrations of the month: A 2 of 10 ours, B 3 of 5, C 1 of 10; the competitor 5, the other brand 14.
            For Each m In {New With {.cp = cpA, .marca = "SEAT", .n = 2}, New With {.cp = cpA, .marca = comp, .n = 3}, New With {.cp = cpA, .marca = otra, .n = 5},
                           New With {.cp = cpB, .marca = "SEAT", .n = 3}, New With {.cp = cpB, .marca = comp, .n = 2},
                           New With {.cp = cpC, .marca = "SEAT", .n = 1}, New With {.cp = cpC, .marca = otra, .n = 9}}
                Dim p As String = Datos.Unico("P")
                pricarids.Add(p)
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", p, m.marca)
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO) VALUES (@p0, @p1, @p2)", p, seg, mercado)
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_s (PRICARID, fecha, mmes, mmesa, idprov, nmuni, cpost, CANALES, SUBCANAL) VALUES (@p0, @p1, @p2, 0, @p3, @p4, @p5, 'Particulares', @p6)", p, mes, m.n, prov, muni, m.cp, subcanal)
            Next
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, CP_VENTA) VALUES (@p0, @p0, 1, @p1)", mes, cpA)
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each borrar In {"DELETE FROM administracionOnline.dbo.usrOpcionesOnline WHERE IdUser = @p0 AND VALOR = @p1",
                            "DELETE FROM administracionOnline.dbo.CANAL_SUBCANAL WHERE DESGSUBCANAL = @p2",
                            "DELETE FROM administracionOnline.dbo.usrMarcasCompetenciaOnline WHERE MARCA = @p3",
                            "DELETE FROM administracionOnline.dbo.ProvinciasDefaultOnline WHERE provincia = @p4",
                            "DELETE FROM administracionOnline.dbo.usrProvinciasOnline WHERE provincia = @p4",
                            "DELETE FROM GEO_REDES.dbo.REDES WHERE PROVINCIA = @p4",
                            "DELETE FROM administracionOnline.dbo.territorio_7 WHERE NMUNI = @p5",
                            "DELETE FROM galvalia_2012.dbo.matrix_s WHERE nmuni = @p5",
                            "DELETE FROM administracionOnline.dbo.RUTAS_CP WHERE CP_START BETWEEN @p6 AND @p6 + 4",
                            "DELETE FROM Ventas_SEA.dbo.Asignacion_Ventas WHERE CP_VENTA = @p6",
                            "DELETE FROM galvalia_2012.dbo.Redes_7 WHERE ID_RED = @p7", "DELETE FROM galvalia_2012.dbo.Region_Redes_7 WHERE ID_RED = @p7",
                            "DELETE FROM galvalia_2012.dbo.Idr_idp_Redes_7 WHERE ID_RED = @p7", "DELETE FROM galvalia_2012.dbo.Zona_Redes_7 WHERE ID_RED = @p7",
                            "DELETE FROM galvalia_2012.dbo.Concesion_Redes_7 WHERE ID_RED = @p7", "DELETE FROM galvalia_2012.dbo.PuntosVenta_Redes_7 WHERE ID_RED = @p7",
                            "DELETE FROM galvalia_2012.dbo.Red_Redes_7 WHERE ID_RED = @p7"}
            Datos.Sql.Run(borrar, UserInfo.IdUser, mercado, subcanal, comp, nprov, muni, cpA, red)
        Next
        If segPropia Then Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0 AND SEG_ID = @p1", empresa, seg)
        For Each p As String In pricarids
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.DATOS WHERE PRICARID = @p0", p)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.SEG_ID_SEGMENTACIONES WHERE PRICARID = @p0", p)
        Next
    End Sub

    ''' <summary>The selection screen as the user sets it (elegir), then Generar: the result screen T, modal, is read (until leer answers True) and closed.</summary>
    Private Function Generar(Of T As Form)(elegir As Action(Of frmSeleccionRedSimulacion), leer As Func(Of T, Boolean)) As List(Of String)
        Using dialogos As New Dialogos(), resultado As New Timer With {.Interval = 300}
            Dim esperas As Integer = 0
            AddHandler resultado.Tick, Sub()
                                           Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                           If f Is Nothing Then Return
                                           esperas += 1
                                           If leer(f) OrElse esperas > 200 Then f.Close()
                                       End Sub
            resultado.Start()
            Dim sel As frmSeleccionRedSimulacion = ZENVORIO.My.MyProject.Forms.frmSeleccionRedSimulacion
            sel.Show()
            sel.cmbRedes.SelectedIndex = sel.cmbRedes.Properties.Items.IndexOf(nombreRed)
            sel.metodoSwitch.IsOn = True
            elegir(sel)
            Pulsar(sel, sel.NavGenerar)
            sel.Close()
            Return dialogos.Textos
        End Using
    End Function

    ''' <summary>A tile of the screen's menu (a tool strip item in the stand-in) clicked as the user does.</summary>
    Private Shared Sub Pulsar(f As Form, tile As Object)
        Todos(f).OfType(Of ToolStrip)().SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)()).First(Function(i) i.Tag Is tile).PerformClick()
    End Sub

    <Fact>
    Public Sub Generar_EscribeMSNSPorMarcaYMideCadaCPDesdeElPuntoDeVentaMasCercano()
        ' The analysis: once its travel-time grid is built it is read, and the user closes it.
        Dim distancias As DataTable = Nothing
        Dim textos As List(Of String) = Generar(Of frmAnalisisRedCuota)(Sub(sel)
                                                                        End Sub,
                                                                        Function(f)
                                                                            distancias = Todos(f).OfType(Of PivotGridControl)().Select(Function(p) TryCast(p.DataSource, DataTable)).FirstOrDefault(Function(t) t IsNot Nothing AndAlso t.Columns.Contains("PuntoVenta"))
                                                                            Return distancias IsNot Nothing
                                                                        End Function)
        Dim eficiencia As DataTable = Datos.Sql.Tabla("SELECT Seleccion, marca, MS, NS, eficiencia FROM Ventas_SEA.dbo.EficienciaRed WHERE ID_USUARIO = @p0", UserInfo.IdUser)
        Dim tramos As DataTable = Datos.Sql.Tabla("SELECT CODPOS, CP_CONCE, tiempo FROM Ventas_SEA.dbo.DistanciaPV_Tramos WHERE ID_USUARIO = @p0", UserInfo.IdUser)

        ' No step of the analysis reported an error (the efficiency map's push-pin panel, which reads the points of
        ' sale's other features through the web API, is another screen's job).
        Assert.Empty(textos.Where(Function(t) t <> "Error al rellenar otras características"))
        ' NS: of the 4 new-car dealers ours are 2, the competitor's 1, others' 1; MS: of 25 registrations 6, 5 and 14.
        Dim marca = Function(m As String) eficiencia.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("Seleccion")) = "completo" AndAlso CStr(r("marca")) = m)
        Assert.Equal({24.0, 50.0, 0.48}, {CDbl(marca("SEAT")("MS")), CDbl(marca("SEAT")("NS")), Math.Round(CDbl(marca("SEAT")("eficiencia")), 4)})
        Assert.Equal({20.0, 25.0, 0.8}, {CDbl(marca(comp)("MS")), CDbl(marca(comp)("NS")), Math.Round(CDbl(marca(comp)("eficiencia")), 4)})
        Assert.Equal({56.0, 25.0, 2.24}, {CDbl(marca("Otros")("MS")), CDbl(marca("Otros")("NS")), Math.Round(CDbl(marca("Otros")("eficiencia")), 4)})
        ' C's nearest point of sale is B, 8 minutes away: the 5-minute band, though A serves it.
        Dim c As DataRow = tramos.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("CODPOS")) = CStr(cpC))
        Assert.Equal({CStr(cpB), "5"}, {CStr(c("CP_CONCE")), CStr(c("tiempo"))})
        ' The travel-time grid: A's sales and potential add up band by band (C's in the 5-minute band); B has its own.
        Dim fila = Function(pv As String, t As Integer) distancias.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("PuntoVenta")) = pv AndAlso CInt(r("Tiempo")) = t)
        Assert.Equal({2.0, 10.0, 20.0}, {CDbl(fila(pvA, 0)("Mat")), CDbl(fila(pvA, 0)("Pot")), CDbl(fila(pvA, 0)("MS"))})
        Assert.Equal({3.0, 20.0, 15.0}, {CDbl(fila(pvA, 5)("Mat")), CDbl(fila(pvA, 5)("Pot")), CDbl(fila(pvA, 5)("MS"))})
        Assert.Equal({3.0, 5.0, 60.0}, {CDbl(fila(pvB, 0)("Mat")), CDbl(fila(pvB, 0)("Pot")), CDbl(fila(pvB, 0)("MS"))})
    End Sub

    <Fact>
    Public Sub Simulacion_AbreSuResultadoConSeisPestañasYLosNuevosPuntosDeVenta()
        ' Postal codes D and E, 40 to 50 minutes from the points of sale but 10 from each other: where a new one would go.
        Dim cpD As Integer = cpA + 3, cpE As Integer = cpA + 4
        For Each cp In {cpD, cpE}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 1, 1, @p2, @p3, @p4, 1, 100, 1)", red, empresa, prov, muni, cp)
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, PROVINCIA, POB) VALUES (@p0, @p1, @p2, @p3, 1000)", CStr(prov), muni, cp, nprov)
        Next
        For Each ruta As Integer() In {({cpD, cpD, 0}), ({cpE, cpE, 0}), ({cpD, cpE, 10}), ({cpE, cpD, 10}), ({cpA, cpD, 40}), ({cpB, cpD, 45}), ({cpA, cpE, 50}), ({cpB, cpE, 50}),
                                       ({cpD, cpA, 40}), ({cpD, cpB, 45}), ({cpE, cpA, 50}), ({cpE, cpB, 50})}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.RUTAS_CP (CP_START, CP_END, TIEMPO) VALUES (@p0, @p1, @p2)", ruta(0), ruta(1), ruta(2))
        Next
        For Each m In {New With {.cp = cpD, .marca = "SEAT", .n = 1}, New With {.cp = cpD, .marca = otra, .n = 40}, New With {.cp = cpE, .marca = otra, .n = 30}}
            Dim p As String = Datos.Unico("P")
            pricarids.Add(p)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", p, m.marca)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO) VALUES (@p0, @p1, @p2)", p, seg, mercado)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_s (PRICARID, fecha, mmes, mmesa, idprov, nmuni, cpost, CANALES, SUBCANAL) VALUES (@p0, @p1, @p2, 0, @p3, @p4, @p5, 'Particulares', @p6)", p, New Date(Today.Year, Today.Month, 1).AddMonths(-1), m.n, prov, muni, m.cp, subcanal)
        Next

        ' The simulation after an analysis (which gives it the brand's market share), of the same network, 30 minutes:
        ' its result screen, once open, is read and closed by the user.
        Generar(Of frmAnalisisRedCuota)(Sub(sel)
                                        End Sub, Function(f) True)
        Dim pestañas As List(Of String) = Nothing, nuevos As DataTable = Nothing
        Dim textos As List(Of String) = Generar(Of frmAnalisisRedSimulacionCuota)(Sub(sel)
                                                                                  Pulsar(sel, sel.NavSimulacion)
                                                                                  sel.cmbRedesSim.SelectedIndex = sel.cmbRedesSim.Properties.Items.IndexOf(nombreRed)
                                                                                  sel.txtDistancia.Text = "30"
                                                                              End Sub,
                                                                              Function(f)
                                                                                  pestañas = f.TabbedView.Documents.Select(Function(d) d.Caption).ToList()
                                                                                  nuevos = Todos(f).OfType(Of UserC_GridEficienciaPVSimulacionCuota)().Select(Function(u) TryCast(u.grdEficienciaPVSimulacion.DataSource, DataTable)).FirstOrDefault()
                                                                                  Return pestañas.Count = 6 AndAlso nuevos IsNot Nothing
                                                                              End Function)

        Assert.Empty(textos.Where(Function(t) t <> "Error al rellenar otras características"))
        Assert.Equal({"Eficiencia PV", "Grid Coberturas Total Mercado", "Mapa", "Análisis", "Gr.Eficiencia PV", "Impresión"}, pestañas)
        Assert.Equal({CStr(cpD), CStr(cpE)}, nuevos.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Código Postal"))).OrderBy(Function(c) c))
    End Sub


    Private Shared Iterator Function Todos(c As Control) As IEnumerable(Of Control)
        For Each h As Control In c.Controls
            Yield h
            For Each n As Control In Todos(h)
                Yield n
            Next
        Next
    End Function

End Class

''' <summary>The network analysis print's cover (ImpresionEventos.getLogo): the brand's icon from the server's files.</summary>
Public Class ImpresionTests

    <Fact>
    Public Sub Impresion_Portada_DibujaElIconoDeLaMarca()
        Inicio.Usuario()
        ' The brand's icon on the server (DescargaIcono's path, under the ServerFiles folder).
        Dim icono As String = IO.Path.Combine(PELRAVEL_Base.Configuracion.Ruta("ServerFiles"), "inetpub", "web", "SIMMIX", "Iconos", "ICONOS ORIGINALES", UserInfo.nombreMarca & ".png")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(icono))
        Using b As New Bitmap(40, 20)
            b.Save(icono, Imaging.ImageFormat.Png)
        End Using
        ' The cover's logo link, as the print menu (UserC_MenuImpresion, Generar) adds it to the document.
        Dim documento As New DevExpress.XtraPrintingLinks.CompositeLink(New DevExpress.XtraPrinting.PrintingSystem())
        Dim logos As New DevExpress.XtraPrinting.Link
        AddHandler logos.CreateDetailArea, AddressOf ImpresionEventos.getLogo
        documento.Links.Add(logos)

        documento.CreateDocument()

        Assert.True(IO.File.Exists(PathTemp & UserInfo.nombreMarca & ".png"))
    End Sub

End Class
