''' <summary>InformesSIMMIX/getDataTableFromSimmixModel: the cube of a SIMMIX_Model as ZENVORIO builds it.</summary>
Public Class InformesSIMMIXTests

    ''' <summary>
    ''' A shared singleton; every test gets the same manager.
    ''' </summary>
    Private ReadOnly informes As InformesSIMMIX_Manager = InformesSIMMIX_Manager.Instance

    ''' <summary>A segmentation of the test's own: versions (PRICARID) of two brands, and one version outside it.</summary>
    Private Shared Function Segmentacion(ByRef pricarids As String()) As Integer
        ' Next's upper bound is exclusive, so ids fall in 100000–899999.
        Dim idSeg As Integer = New Random().Next(100000, 900000)
        pricarids = {Datos.Unico("P"), Datos.Unico("P"), Datos.Unico("P"), Datos.Unico("P")}
        ' Index 2 is the only Kia. Indexes 0, 1 and 3 are Seat.
        Dim marcas As String() = {"Seat", "Seat", "Kia", "Seat"}
        For i As Integer = 0 To 3
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, @p1, 'M')", pricarids(i), marcas(i))
            ' Only the first three versions join the segmentation, so p(3), a Seat, stays outside
            ' it.
            If i < 3 Then Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, @p1, 'Turismos', 'C', 'C1')", pricarids(i), idSeg)
        Next
        Return idSeg
    End Function

    Private Shared Sub Matricula(tabla As String, pricarid As String, fecha As Date, mmes As Double, mmesa As Double)
        ' The table name is concatenated because it is an identifier; the four values go as
        ' parameters @p0–@p3.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo." & tabla & " (PRICARID, fecha, mmes, mmesa) VALUES (@p0, @p1, @p2, @p3)", pricarid, fecha, mmes, mmesa)
    End Sub

    ''' <summary>Brand by registrations, from desde to the end of 2023, for a user whose data run to December 2023.</summary>
    Private Shared Function Modelo(idSeg As Integer, medidas As String, desde As Date) As SIMMIX_Model
        ' The period runs from desde to December 2023 and is written in every form the model
        ' reads: yyyyMMdd text, Date, year and month separately, and the user's data date
        ' 20231231.
        Dim m As New SIMMIX_Model()
        m.UserInfo = New UserInformation With {.IdUser = "u1", .PassUser = "p", .Product = "galvalia_2012", .DataBase = "galvalia_2012",
            .IdUnico = "PC-1-u1-1", .idRed = "0", .idSeg = idSeg.ToString(), .fechaFinAñoMovil = "202312", .strUpdateModelos = ""}
        ' Grouped by 'Marca'; the measures string is passed in by the caller.
        m.Cubo = New ModelCubo("", "'Marca'", "", medidas)
        m.Consulta.FechaDesdeFormat2 = desde.ToString("yyyyMMdd")
        m.Consulta.FechaHastaFormat = New Date(2023, 12, 1)
        m.Consulta.SelAñoDesde = desde.Year.ToString()
        m.Consulta.SelMesDesde = desde.Month
        m.Consulta.SelAñoHasta = "2023"
        m.Consulta.SelMesHasta = 12
        m.DataUser.DateDataUserFormat2 = "20231231"
        Return m
    End Function

    Private Shared Function PorMarca(dt As DataTable, columna As String) As String()
        ' Rows become "marca=value" strings and are sorted, so the check does not depend on row
        ' order.
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Format("{0}={1}", r("marca"), r(columna))).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub CuboDelUltimoAño_MatriculacionesYAñoAnteriorPorMarca()
        Dim p As String() = Nothing
        Dim idSeg As Integer = Segmentacion(p)
        Matricula("matrix_am", p(0), New Date(2023, 3, 1), 10, 7)
        Matricula("matrix_am", p(1), New Date(2023, 11, 1), 5, 0)
        Matricula("matrix_am", p(2), New Date(2023, 6, 1), 0, 4)
        Matricula("matrix_am", p(3), New Date(2023, 6, 1), 100, 100)   ' version outside the segmentation
        Matricula("matrix_am", p(0), New Date(2022, 12, 1), 50, 50)    ' before the period

        ' Traced: Seat takes p0 (10/7) and p1 (5/0), giving mmes 15 and mmesa 7. Kia takes p2,
        ' giving 0 and 4. p(3) is outside the segmentation and the December 2022 row is before
        ' desde, so neither counts.
        Dim dt As DataTable = informes.getDataTableFromSimmixModel(Modelo(idSeg, "'Matricul.','Matr. aa.'", New Date(2023, 1, 1)))

        Assert.Equal(New String() {"Kia=0", "Seat=15"}, PorMarca(dt, "mmes"))
        Assert.Equal(New String() {"Kia=4", "Seat=7"}, PorMarca(dt, "mmesa"))
    End Sub

    <Fact>
    Public Sub CuboConSubcanalesDeEmpresa_LeeLaTablaCompleta()
        Dim p As String() = Nothing
        Dim idSeg As Integer = Segmentacion(p)
        Matricula("matrix_s", p(0), New Date(2016, 3, 1), 3, 0)
        Matricula("matrix_s", p(2), New Date(2023, 3, 1), 2, 0)
        Matricula("matrix_s", p(2), New Date(2023, 4, 1), 0, 0)
        ' Starting in 2015, the 2016 row counts: Seat 3, Kia 2+0 = 2.
        Dim m As SIMMIX_Model = Modelo(idSeg, "'Matricul.'", New Date(2015, 1, 1))
        ' With this flag set, the assertion below expects the model to have chosen matrix_s as its
        ' table.
        m.UserInfo.defSubcanalesEmpresa = True

        Dim dt As DataTable = informes.getDataTableFromSimmixModel(m)

        Assert.Equal(New String() {"Kia=2", "Seat=3"}, PorMarca(dt, "mmes"))
        Assert.Equal("matrix_s", m.UserInfo.tableQuery)
    End Sub

    <Fact>
    Public Sub CuboPorProvinciaDeUnaRed_UsuarioConApostrofoEnLaClave()
        Dim p As String() = Nothing
        Dim idSeg As Integer = Segmentacion(p)
        Dim idRed As Integer = New Random().Next(1000000, 9000000), empresa As String = Datos.Unico("E"), usuario As String = Datos.Unico("u")
        ' One network in province 27: region, arma, zona, dealership and point of sale, and a Red
        ' row with postcode 27001 and SPLIT 100.
        For Each sql As String In {"Idr_idp_Redes_7 (ID_RED, EMPRESA, IDREGION, IDPROV) VALUES (@p0, @p1, 1, 27)", "Region_Redes_7 (ID_RED, EMPRESA, IDREGION, NOMBRE) VALUES (@p0, @p1, 1, 'Noroeste')",
                                   "Arma_Redes_7 (ID_RED, EMPRESA, IDARMA, NOMBRE) VALUES (@p0, @p1, 1, 'Norte')", "Zona_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, NOMBRE) VALUES (@p0, @p1, 1, 1, 'Galicia')",
                                   "Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, @p1, 1, 1, 1, 'Lugo Motor')",
                                   "PuntosVenta_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE) VALUES (@p0, @p1, 1, 1, 1, 1, 'PV Lugo')",
                                   "Red_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, IDPROV, NMUNI, CPOST, SPLIT) VALUES (@p0, @p1, 1, 1, 1, 1, 27, 'Lugo', 27001, 100)"}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo." & sql, idRed, empresa)
        Next
        ' The doubled quote in the SQL literal stores o'clave, the same password given to the
        ' model below.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES ('27', 'Lugo', @p0, 'o''clave', 'galvalia_2012', 'galvalia_2012')", usuario)
        ' Six registrations for p0, a Seat in the segmentation, in province 27.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_as (PRICARID, fecha, mmes, mmesa, idprov, nmuni, cpost) VALUES (@p0, '20230301', 6, 0, 27, 'Lugo', 27001)", p(0))
        Dim m As SIMMIX_Model = Modelo(idSeg, "'Matricul.'", New Date(2023, 1, 1))
        m.Cubo = New ModelCubo("", "'Marca','Provincia'", "", "'Matricul.'")
        m.Territorio = New ModelTerritorio("1", "", "", "", "", "", "", "", "", "", "", "", "", "")
        m.UserInfo.IdUser = usuario : m.UserInfo.PassUser = "o'clave" : m.UserInfo.idRed = idRed.ToString() : m.UserInfo.Red = empresa : m.UserInfo.redes = True

        Dim dt As DataTable = informes.getDataTableFromSimmixModel(m)

        ' Only the province-27 row exists, so the result is Seat with 6.
        Assert.Equal(New String() {"Seat=6"}, PorMarca(dt, "mmes"))
    End Sub

End Class
