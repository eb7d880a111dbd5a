''' <summary>getProvinciasDT and getInfoCP routes of TerritorioManager, and its drive time between two towns.</summary>
Public Class TerritorioTests

    <Fact>
    Public Sub GetProvinciasDT_SoloHastaLa52_PorNombre()
        ' The province table is shared, so names carry a fresh prefix and the check looks only at
        ' this test's rows.
        Dim nombre As String = Datos.Unico("zz")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia, LONGITUD, LATITUD) VALUES (52, @p0, -2.9, 35.3)", nombre & "c")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia, LONGITUD, LATITUD) VALUES (1, @p0, -2.6, 42.8)", nombre & "a")
        ' Id 53 lies past the range the method returns and must be left out.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia, LONGITUD, LATITUD) VALUES (53, @p0, 0, 0)", nombre & "b")

        Dim territorio As TerritorioManager = TerritorioManager.Instance
        Dim nombres As String() = territorio.getProvinciasDT().Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("provincia"))).ToArray()

        ' Ids 1 and 52 remain and come back by name, 'a' before 'c', even though 52 was inserted
        ' first.
        Assert.Equal(New String() {nombre & "a", nombre & "c"}, nombres.Where(Function(n) n.StartsWith(nombre)).ToArray())
    End Sub

    <Fact>
    Public Sub GetInfoCP_FilasDelCodigoPostal()
        Dim muni As String = Datos.Unico("m")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, PROVINCIA) VALUES ('42', @p0, 42999, 'Soria')", muni)

        Dim territorio As TerritorioManager = TerritorioManager.Instance
        Dim dt As DataTable = territorio.getInfoCP("42999")

        Assert.Contains(muni, dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NMUNI"))))
        ' An unknown postcode gives an empty table, not Nothing.
        Assert.Equal(0, territorio.getInfoCP("99999").Rows.Count)
    End Sub

    <Fact>
    Public Sub GetDriveTimeDistanciaFromMuniCp_TiempoEntreLosDosPuntos()
        Dim muni As String = Datos.Unico("m")
        Datos.Sql.Run("INSERT INTO Mapas.dbo.MatrizDistancias_7 (Localidad_O, CodPostal_O, Localidad_D, CodPostal_D, Tiempo_S) VALUES (@p0, '42001', 'Soria', '42002', 900)", muni)

        Dim territorio As TerritorioManager = TerritorioManager.Instance
        ' Arguments run origin town, origin postcode, destination town, destination postcode,
        ' matching the columns of the one inserted row.
        Dim dt As DataTable = territorio.getDriveTimeDistanciaFromMuniCp(muni, "42001", "Soria", "42002")

        ' Single also checks that exactly one matrix row matched the four values.
        Assert.Equal(900.0, CDbl(dt.Rows.Cast(Of DataRow)().Single()("Tiempo_S")))
    End Sub

    <Fact>
    Public Sub GetDistanciaLinealFromGeoLocation_EnCulturaEspañola()
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' Under Spanish culture decimals are written with a comma, so any number-to-text step
        ' inside the method runs with that separator.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Dim territorio As TerritorioManager = TerritorioManager.Instance
            ' Madrid to Soria, about 180 km in a straight line.
            Dim metros As Integer = CInt(territorio.getDistanciaLinealFromGeoLocation(40.4168, -3.7038, 41.7665, -2.4790).Rows(0)(0))
            ' A wide band in metres around the straight-line distance, so the test does not hinge
            ' on the exact formula.
            Assert.InRange(metros, 160000, 200000)
        Finally
            ' Restored in Finally so that later tests on this thread keep the culture they started
            ' with.
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

End Class
