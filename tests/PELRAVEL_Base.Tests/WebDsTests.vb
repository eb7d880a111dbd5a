''' <summary>WebDs against the SQL Server stand-in (bash run.sh services) and the ServerFiles folder.</summary>
Public Class WebDsTests

    <Fact>
    Public Sub MyReader_LoteConTemporalDevuelveCadaResultadoConSuNombre()
        ' The batch creates a temp table, inserts two rows and runs two SELECTs. With True, each
        ' result set becomes a table. The first takes the given name "datos". The test reads the
        ' count from the second, under the name "Table1".
        Dim ds As DataSet = WebDs.MyReader("CREATE TABLE #t (id INT, nombre NVARCHAR(20)) " &
                                           "INSERT INTO #t (id, nombre) VALUES (1, 'uno') " &
                                           "INSERT INTO #t (id, nombre) VALUES (2, 'dos') " &
                                           "SELECT id, nombre FROM #t ORDER BY id " &
                                           "SELECT COUNT(*) AS n FROM #t", True, "CLAVE", "datos", "administracionOnline")

        Assert.Equal(2, ds.Tables.Count)
        ' The names come back in the order ORDER BY id gives, 1 then 2, so the array is "uno",
        ' "dos".
        Assert.Equal(New String() {"uno", "dos"}, ds.Tables("datos").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("nombre"))).ToArray())
        ' The SQL INT column keeps its type in the DataSet as Integer.
        Assert.Equal(GetType(Integer), ds.Tables("datos").Columns("id").DataType)
        Assert.Equal(2, CInt(ds.Tables("Table1").Rows(0)("n")))
    End Sub

    <Fact>
    Public Sub MyReader_SinDatosEjecutaSinLeerFilas()
        ' With False the statement runs, but no result set is read into the DataSet, so it holds
        ' no tables.
        Dim ds As DataSet = WebDs.MyReader("SELECT 1 AS n", False, "CLAVE", "Table", "administracionOnline")

        Assert.Equal(0, ds.Tables.Count)
    End Sub

    <Fact>
    Public Sub MyReaderEstatistics_AnadeLasEstadisticasDeLaConexion()
        ' Besides the "datos" table, an "Estadisticas" table is expected with one row of four
        ' values. The fourth must be above zero once a result set has come back over the
        ' connection.
        Dim ds As DataSet = WebDs.MyReaderEstatistics("SELECT 'a' AS x", True, "CLAVE", "datos", "administracionOnline")

        Assert.Equal("a", CStr(ds.Tables("datos").Rows(0)("x")))
        Dim est As DataRow = ds.Tables("Estadisticas").Rows(0)
        Assert.Equal(4, est.ItemArray.Length)
        Assert.True(CDbl(est(3)) > 0, "bytes received")
    End Sub

    <Fact>
    Public Sub GetFileByte_LeeElFicheroDelServidorBajoServerFiles()
        ' The file is written under the configured ServerFiles root, where both readers below are
        ' expected to find it.
        Dim local As String = Path.Combine(Configuracion.Ruta("ServerFiles"), "Actualizando", "estado.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(local))
        File.WriteAllText(local, "<actualizando/>")

        ' The UNC path and the drive path share the part after their root,
        ' Actualizando\estado.xml, and both resolve to the same file. A folder absent under
        ' ServerFiles surfaces as DirectoryNotFoundException.
        Assert.Equal("<actualizando/>", Text.Encoding.UTF8.GetString(WebDs.GetFileByte("CLAVE", "\\servidor\Actualizando\estado.xml")))
        Assert.Equal("<actualizando/>", Text.Encoding.UTF8.GetString(WebDs.GetIcono("CLAVE", "D:\Actualizando\estado.xml")))
        Assert.Throws(Of DirectoryNotFoundException)(Function() WebDs.GetFileByte("CLAVE", "\\servidor\NoExiste\estado.xml"))
    End Sub

End Class
