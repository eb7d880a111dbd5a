''' <summary>AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr: registrations of a user's map by postcode and by province.</summary>
Public Class MapaMatriculacionesTests

    Private ReadOnly mapas As UsrDatosMapasMatriculacionesManager = UsrDatosMapasMatriculacionesManager.Instance

    ''' <summary>
    ''' Every row is Turismos, C/C1, municipality "M". Only brand, province, postcode and count
    ''' vary.
    ''' </summary>
    Private Shared Sub Dato(idUnico As String, marca As String, prov As String, cp As String, matricul As Double)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDatosMapas (IDUNICO, MERCADO, SEG, SUBSEG, MARCA, NPROV, NMUNI, CPOST, MATRICUL) " &
                      "VALUES (@p0, 'Turismos', 'C', 'C1', @p1, @p2, 'M', @p3, @p4)", idUnico, marca, prov, cp, matricul)
    End Sub

    Private Shared Function Usuario() As AdministracionOnLine.DatosUserRequest
        Dim u As String = Datos.Unico("u")
        ' IdUnico is built from the unique user name, so each test's rows stay apart.
        Return New AdministracionOnLine.DatosUserRequest With {.IdUser = u, .PassUser = "clave", .IdUnico = "PC-1-" & u & "-1", .Database = "galvalia_2012", .Product = "galvalia_2012"}
    End Function

    <Fact>
    Public Sub PorCodigoPostal_SumaLasDeLaMarcaPedida()
        Dim u As AdministracionOnLine.DatosUserRequest = Usuario()
        Dato(u.IdUnico, "Seat", "Madrid", "28001", 4)
        Dato(u.IdUnico, "Seat", "Madrid", "28001", 6)
        Dato(u.IdUnico, "Seat", "Madrid", "28002", 1)
        Dato(u.IdUnico, "Kia", "Madrid", "28001", 50)

        Dim dt As DataTable = mapas.getDatosMapaMatr(New AdministracionOnLine.DatosMapaRequest With {.TipoMapa = "Matriculaciones", .TagDatoMapa = "MARCA", .DatoMapa = "Seat", .DetalleMapa = "Cod. Postales"}, u)

        ' Seat by postcode: 28001 gives 4+6 = 10 and 28002 gives 1. Kia's 50 is left out because
        ' the request asks for MARCA = Seat.
        Assert.Equal(New String() {"28001=10", "28002=1"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Format("{0}={1}", r("CPOST"), r("MATRICUL"))).OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub PorProvincia_SoloLasProvinciasDelUsuario()
        Dim u As AdministracionOnLine.DatosUserRequest = Usuario()
        Dato(u.IdUnico, "Seat", "Madrid", "28001", 4)
        Dato(u.IdUnico, "Kia", "Madrid", "28002", 3)
        Dato(u.IdUnico, "Seat", "Soria", "42001", 2)
        ' Only Madrid is granted, so Soria's 2 must not appear.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser) VALUES ('28', 'Madrid', @p0, 'clave')", u.IdUser)

        Dim dt As DataTable = mapas.getDatosMapaMatr(New AdministracionOnLine.DatosMapaRequest With {.TipoMapa = "Matriculaciones", .TagDatoMapa = "MERCADO", .DatoMapa = "Turismos", .DetalleMapa = "Provincias"}, u)

        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Madrid", CStr(dt.Rows(0)("PROVINCIA")))
        ' The filter is MERCADO = Turismos, so both brands in Madrid add up: 4+3 = 7.
        Assert.Equal(7.0, CDbl(dt.Rows(0)("MATRICUL")))
    End Sub

End Class
