''' <summary>
''' One test a route family, through the running WebApi host (bash run.sh services) with HttpManager, the
''' clients' own call, and the rows each test writes to the SQL Server stand-in.
''' </summary>
Public Class RutasTests
    Inherits SqlBase

    Private ReadOnly http As New HttpManager()

    Private Sub Run(sql As String, ParamArray valores() As Object)
        ' Names the values p0, p1, … by position, like Datos.Run.
        executeNonQuery(sql, Enumerable.Range(0, valores.Length).Select(Function(i) "p" & i).ToArray(), valores)
    End Sub

    Private Shared Function Unico(prefijo As String) As String
        Return prefijo & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Function NuevaRed(bd As String, empresa As String, nombre As String) As String
        Run("INSERT INTO " & bd & ".dbo.Redes_7 (EMPRESA, CARPETA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES (@p0, 'A', @p1, 1, 0)", empresa, nombre)
        ' MAX(ID_RED) picks the row just inserted, provided the company is unique to this call, as
        ' each test's is.
        Return getDataTable("SELECT MAX(ID_RED) AS id FROM " & bd & ".dbo.Redes_7 WHERE EMPRESA = @e", {"e"}, {empresa}).Rows(0)("id").ToString()
    End Function

    Private Shared Function Nombres(dt As DataTable) As String()
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).OrderBy(Function(n) n).ToArray()
    End Function

    <Fact>
    Public Sub Instalador_GetVersion_ConElProductoComoLoEnviaElLanzador()
        Dim app As String = Unico("APP")
        Run("INSERT INTO Instalador.dbo.VERSIONES (APP, VERSION, VERSION_MINIMA) VALUES (@p0, '2.5', '2.0')", app)

        ' The product goes as the property "producto" of an anonymous object, with a zero
        ' TimeSpan.
        Dim dt As DataTable = http.GetDataTable("Instalador/getVersion", New With {.producto = app}, True, New TimeSpan())

        Assert.Equal("2.5", dt.Rows(0)("VERSION").ToString())
    End Sub

    <Fact>
    Public Sub DalroVan_GetParqueProvincias_ConLosFiltrosEnJson()
        Dim modelo As String = Unico("M")
        ' Two rows in province 28 and one in 08, all with the test's unique model.
        For Each prv As String In {"28", "28", "08"}
            Run("INSERT INTO DALROVAN.dbo.PARQUE (PRV, PROVINCIA, CPOST, AAPRQ, MODELO, FUELTY, CANPRQ, TRF, COUSAD) " &
                "VALUES (@p0, 'P', '00000', '2020', @p1, 'Diesel', 'Particular', 'N', 'N')", prv, modelo)
        Next
        Dim filtros As New DalroVan.FiltrosParque_Model(New List(Of String) From {"P"}, New List(Of String) From {"2020"}, New List(Of String) From {modelo},
                                                        New List(Of String) From {"Particular"}, New List(Of String) From {"Diesel"}, New List(Of String) From {"No"}, New List(Of String) From {"Gris", "Propio"})

        Dim dt As DataTable = http.GetDataTable("DalroVan/getParqueProvincias", JsonHelper.JsonConvertSerializeObject(filtros), True, Nothing)

        ' IdProv is read as an integer, so "08" is keyed as 8.
        Dim porProvincia = dt.Rows.Cast(Of DataRow)().ToDictionary(Function(r) CInt(r("IdProv")), Function(r) CInt(r("Parque")))
        Assert.Equal(2, porProvincia(28))
        Assert.Equal(1, porProvincia(8))
    End Sub

    <Fact>
    Public Sub Galvalia_PushPins_LaBaseDeDatosDelPrimerValorNoCuenta()
        Dim idRed As String = NuevaRed("galvalia_2012", Unico("E"), "Red")
        For Each c As Object() In {New Object() {1, "Madrid Centro", "Madrid"}, New Object() {2, "Lugo", "Lugo"}}
            Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE, PROVINCIA, LONGITUD, LATITUD) " &
                "VALUES (@p0, 'E', 1, 1, @p1, @p2, @p3, -3.7, 40.4)", idRed, c(0), c(1), c(2))
        Next

        Dim dt As DataTable = http.GetDataTable("GALVALIA/galvaliaDesarrolloRed/getPushPinconcesionesProvincias",
                                                New ArrayList From {"galvalia_2012", CInt(idRed), "Madrid','Soria", ""}, True, Nothing)

        Assert.Equal({"Madrid Centro"}, Nombres(dt))
    End Sub

    <Fact>
    Public Sub DosRuedas_RedesDeLaEmpresaYPushPinsDeSusPuntosDeVenta()
        Dim empresa As String = Unico("E")
        ' The database name is bracketed because it starts with a digit.
        Run("INSERT INTO [2wm_2012].dbo.Redes_7 (EMPRESA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES (@p0, 'Red 2WM', 1, 0)", empresa)
        ' The network id is taken from the route's own answer rather than from SQL.
        Dim redes As DataTable = http.GetDataTable("2WM/galvaliaDesarrolloRed/getRedesPorEmpresa", New With {.Str = empresa}, True, Nothing)
        Dim idRed As Integer = CInt(redes.Rows(0)("ID_RED"))
        For Each p As Object() In {New Object() {1, "PV Madrid", "Madrid"}, New Object() {2, "PV Lugo", "Lugo"}}
            Run("INSERT INTO [2wm_2012].dbo.PuntosVenta_Redes_7 (ID_RED, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE, PROVINCIA, LONGITUD, LATITUD) " &
                "VALUES (@p0, 1, 1, 1, @p1, @p2, @p3, -3.7, 40.4)", idRed, p(0), p(1), p(2))
        Next

        Dim dt As DataTable = http.GetDataTable("2WM/2wmDesarrolloRed/getPushPinPuntosVentaProvincias",
                                                New ArrayList From {"2wm_2012", idRed, "Madrid','Soria"}, True, Nothing)

        Assert.Equal({"Red 2WM"}, Nombres(redes))
        Assert.Equal({"PV Madrid"}, Nombres(dt))
    End Sub

    <Fact>
    Public Sub WM_CambioDeRed_ConLaInformacionDelUsuarioEnJson()
        Dim empresa As String = Unico("E")
        Dim idRed As String = NuevaRed("galvalia_2012", empresa, "Nueva")
        ' The user travels as JSON; IdUnico is unique so the Redes_Usuarios check matches one
        ' user.
        Dim usuario As New NorraNix.UserInformation With {.IdUnico = Unico("PC-"), .idRed = idRed, .DataBase = "galvalia_2012"}

        Dim nombre As String = http.GetString("_WM/Red/userInfoCambioDeRed", JsonHelper.JsonConvertSerializeObject(usuario))

        Assert.Equal("Nueva", nombre)
        Assert.Equal(idRed, getDataTable("SELECT ID_RED FROM galvalia_2012.dbo.Redes_Usuarios WHERE ID_USER = @u", {"u"}, {usuario.IdUnico}).Rows(0)("ID_RED").ToString())
    End Sub

    <Fact>
    Public Sub GeoRedes_PushPins_DeLaMarcaEnLasProvinciasPedidas()
        Dim marca As String = Unico("M")
        For Each p As Object() In {New Object() {"Agente Madrid", "Madrid"}, New Object() {"Agente Soria", "Soria"}, New Object() {"Agente Lugo", "Lugo"}}
            Run("INSERT INTO GEO_REDES.dbo.REDES (MARCA, NOMBRE_INS, PROVINCIA, LATITUD, LONGITUD) VALUES (@p0, @p1, @p2, 40.4, -3.7)", marca, p(0), p(1))
        Next

        Dim dt As DataTable = http.GetDataTable("GeoRedes/GeoRedesDesarrolloRed/getPushPinPuntosPorGeoRedes",
                                                New ArrayList From {"galvalia_2012", 1, "Madrid','Soria", marca}, True, Nothing)

        ' Lugo was not requested, so only the Madrid and Soria agents come back.
        Assert.Equal({"Agente Madrid", "Agente Soria"}, Nombres(dt))
        ' Rows(0) is whichever row comes first; both agents have latitude 40.4, so the check holds
        ' either way.
        Assert.Equal(40.4, CDbl(dt.Rows(0)("LATITUD")))
    End Sub

    <Fact>
    Public Sub RutaDesconocida_EsUnError()
        ' An unknown route makes the call throw a WebException instead of returning a table.
        Assert.Throws(Of Net.WebException)(Function() http.GetDataTable("AdministracionOnLine/Mapas/noExiste", Nothing))
    End Sub

End Class
