''' <summary>GALVALIA/galvaliaDesarrolloRed routes: networks of a company, map pins and pins by feature, the modified Valvivia network report.</summary>
Public Class RedesTests

    Private ReadOnly redes As RedesManager = RedesManager.Instance

    ''' <summary>
    ''' Each test uses a fresh company, so the highest ID_RED for it is the network just inserted.
    ''' </summary>
    Private Shared Function NuevaRed(empresa As String, nombre As String, visible As Integer, oficial As Integer) As Integer
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES (@p0, @p1, @p2, @p3)", empresa, nombre, visible, oficial)
        Return CInt(Datos.Sql.getDataTable("SELECT MAX(ID_RED) AS id FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = @e", {"e"}, {empresa}).Rows(0)("id"))
    End Function

    ''' <summary>
    ''' EMPRESA 'E', IDARMA 1 and IDZONA 1 are fixed, so concessions differ only in id, name,
    ''' province and coordinates.
    ''' </summary>
    Private Shared Sub Concesion(idRed As Integer, id As Integer, nombre As String, provincia As String, lon As Double, lat As Double)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE, PROVINCIA, LONGITUD, LATITUD) " &
                      "VALUES (@p0, 'E', 1, 1, @p1, @p2, @p3, @p4, @p5)", idRed, id, nombre, provincia, lon, lat)
    End Sub

    ''' <summary>
    ''' Every sales point hangs from concession 1.
    ''' </summary>
    Private Shared Sub PuntoVenta(idRed As Integer, id As Integer, nombre As String, provincia As String, lon As Double, lat As Double)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE, PROVINCIA, LONGITUD, LATITUD) " &
                      "VALUES (@p0, 'E', 1, 1, 1, @p1, @p2, @p3, @p4, @p5)", idRed, id, nombre, provincia, lon, lat)
    End Sub

    Private Shared Function Nombres(dt As DataTable) As String()
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).ToArray()
    End Function

    <Fact>
    Public Sub GetRedesPorEmpresa_VisiblesPrimero()
        Dim empresa As String = Datos.Unico("E")
        NuevaRed(empresa, "Oculta", 0, 0)
        NuevaRed(empresa, "Oficial", 1, 1)
        NuevaRed(empresa, "Borrador", 1, 0)

        ' The two visible networks come before the hidden one, whatever their insertion order.
        Assert.Equal(New String() {"Borrador", "Oficial", "Oculta"}, Nombres(redes.getRedesPorEmpresa(empresa)))
    End Sub

    <Fact>
    Public Sub PushPins_SoloConCoordenadasEnLasProvinciasPedidas()
        Dim idRed As Integer = NuevaRed(Datos.Unico("E"), "Red", 1, 0)
        Concesion(idRed, 1, "Madrid Centro", "Madrid", -3.7, 40.4)
        ' Zero coordinates: this Madrid concession must be left out of the pins.
        Concesion(idRed, 2, "Sin situar", "Madrid", 0, 0)
        Concesion(idRed, 3, "Soria", "Soria", -2.4, 41.7)
        Concesion(idRed, 4, "Lugo", "Lugo", -7.5, 43)
        PuntoVenta(idRed, 1, "PV Soria", "Soria", -2.4, 41.7)
        PuntoVenta(idRed, 2, "PV Lugo", "Lugo", -7.5, 43)

        ' Provinces go in already joined with "','" between names; only placed rows in Madrid or
        ' Soria remain, sorted here because the method's order is not checked.
        Assert.Equal(New String() {"Madrid Centro", "Soria"}, Nombres(redes.getPushPinConcesionesProvincias(idRed.ToString(), "Madrid','Soria")).OrderBy(Function(n) n).ToArray())
        Assert.Equal(New String() {"PV Soria"}, Nombres(redes.getPushPinPuntosVentaProvincias(idRed.ToString(), "Madrid','Soria")))
    End Sub

    <Fact>
    Public Sub PorCaracteristicas_SoloLosQueTienenTodasLasMarcadas()
        Dim idRed As Integer = NuevaRed(Datos.Unico("E"), "Red", 1, 0)
        Concesion(idRed, 1, "Ambas", "Madrid", -3.7, 40.4)
        Concesion(idRed, 2, "Solo taller", "Madrid", -3.6, 40.3)
        Concesion(idRed, 3, "Ambas en Lugo", "Lugo", -7.5, 43)
        ' Each triple is concession id, field, subfield: concessions 1 and 3 get fields 1/1 and
        ' 3/2, while concession 2 gets only 1/1.
        For Each c As Integer() In {New Integer() {1, 1, 1}, New Integer() {1, 3, 2}, New Integer() {2, 1, 1}, New Integer() {3, 1, 1}, New Integer() {3, 3, 2}}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.ConcesionAdicionales_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NUM_CAMPO, NUM_SUBCAMPO, VALOR) " &
                          "VALUES (@p0, 'E', 1, 1, @p1, @p2, @p3, '1')", idRed, c(0), c(1), c(2))
        Next
        PuntoVenta(idRed, 7, "PV taller", "Madrid", -3.6, 40.3)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVentaAdicionales_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, NUM_CAMPO, NUM_SUBCAMPO, VALOR) " &
                      "VALUES (@p0, 'E', 1, 1, 1, 7, 1, 1, '1')", idRed)

        ' Each key pairs a four-digit field with a four-digit subfield, as the rows above show;
        ' asking for both keys keeps only concessions that hold both, and the Lugo one is dropped
        ' by province.
        Assert.Equal(New String() {"Ambas"}, Nombres(redes.getConcesionesPorCaracteristicas("Madrid", idRed.ToString(), "00010001','00030002", "")))
        ' With one key, both Madrid concessions have field 1/1.
        Assert.Equal(New String() {"Ambas", "Solo taller"}, Nombres(redes.getConcesionesPorCaracteristicas("Madrid", idRed.ToString(), "00010001", "")).OrderBy(Function(n) n).ToArray())
        ' Sales points take the same keys and a province list; sales point 7 has field 1/1.
        Assert.Equal(New String() {"PV taller"}, Nombres(redes.getPuntosVentaPorCaracteristicas("Madrid','Lugo", idRed.ToString(), "00010001", "")))
    End Sub

    <Fact>
    Public Sub RedModificadaValvivia_UneLasSentenciasGuardadasConLasFechas()
        ' The statements db/ ships (administracionOnline.dbo.Valvivia_sql_PRISMA), the last one keeping the modified base as #tempF.
        Dim sql As String = redes.getRedModificada_Valvivia("InfTotalRedModificadaMenosRenting", "20230101", "20231231")

        ' Dates go in as literals, with the end widened by five hours through DATEADD.
        Assert.Contains("where fecha between '20230101' AND DATEADD (hh, 5,'20231231')", sql)
        ' The modified-base variant inserts into #tempF straight after copying #temp into it,
        ' across a line break.
        Assert.Matches("select \* into #tempF from #temp drop table #temp\r\n\s*insert into #tempF", sql)
        Assert.EndsWith("select * from #temp ", sql)
        ' The plain report name gives text without that insert.
        Assert.DoesNotContain("insert into #tempF", redes.getRedModificada_Valvivia("InfTotalRedModificada", "20230101", "20231231"))
        ' "M" maps to the quoted measure name.
        Assert.Equal("'Matricul.'", redes.get_VarCubo_RedModificada_Valvivia("M"))
    End Sub

End Class
