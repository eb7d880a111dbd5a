''' <summary>_WM/Red routes: the networks a user may open, and the user's change of network.</summary>
Public Class RedesTests

    Private ReadOnly redes As New RedesManager()

    ''' <summary>
    ''' Every network is created as not official (ES_OFICIAL 0).
    ''' </summary>
    Private Shared Sub Red(empresa As String, carpeta As String, nombre As String, visible As Integer)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, CARPETA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES (@p0, @p1, @p2, @p3, 0)", empresa, carpeta, nombre, visible)
    End Sub

    <Fact>
    Public Sub GetRedesPorUserInfo_AdminVeTodasLasDeLaEmpresa_ElRestoLasVisiblesDeSuRed()
        Dim empresa As String = Datos.Unico("E")
        Red(empresa, "B", "Norte", 1)
        Red(empresa, "A", "Sur", 0)
        Red(empresa, "A", "Este", 1)
        ' Same folder and visibility, but another company: it must appear in neither list.
        Red(Datos.Unico("E"), "A", "Otra", 1)

        Dim admin As DataTable = redes.getRedesPorUserInfo(True, empresa, "galvalia_2012", empresa)
        ' The second argument is the same company in both calls; only the first flag and the
        ' fourth argument differ.
        Dim usuario As DataTable = redes.getRedesPorUserInfo(False, empresa, "galvalia_2012", Datos.Unico("E"))

        ' The expected order matches CARPETA then NOMBRE: folder A (Este, Sur) before folder B
        ' (Norte).
        Assert.Equal(New String() {"Este", "Sur", "Norte"}, admin.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).ToArray())
        ' The user list drops Sur, which has VISIBLE 0.
        Assert.Equal(New String() {"Este", "Norte"}, usuario.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).ToArray())
    End Sub

    <Fact>
    Public Sub UserInfoCambioDeRed_ApuntaAlUsuarioALaNuevaRedYDevuelveSuNombre()
        Dim empresa As String = Datos.Unico("E")
        Red(empresa, "A", "Primera", 1)
        Red(empresa, "A", "Segunda", 1)
        ' Ordering by NOMBRE puts Primera at row 0 and Segunda at row 1.
        Dim ids As DataTable = Datos.Sql.getDataTable("SELECT ID_RED, NOMBRE FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = @e ORDER BY NOMBRE", {"e"}, {empresa})
        Dim idPrimera As String = ids.Rows(0)("ID_RED").ToString(), idSegunda As String = ids.Rows(1)("ID_RED").ToString()
        Dim usuario As String = Datos.Unico("PC-")

        Assert.Equal("Primera", redes.userInfoCambioDeRed(usuario, idPrimera, "galvalia_2012"))
        Assert.Equal("Segunda", redes.userInfoCambioDeRed(usuario, idSegunda, "galvalia_2012"))

        Dim filas As DataTable = Datos.Sql.getDataTable("SELECT ID_RED FROM galvalia_2012.dbo.Redes_Usuarios WHERE ID_USER = @u", {"u"}, {usuario})
        ' Two changes leave one Redes_Usuarios row holding the last network: the link is replaced,
        ' not added to.
        Assert.Equal(1, filas.Rows.Count)
        Assert.Equal(idSegunda, filas.Rows(0)("ID_RED").ToString())
        ' The name lookup for idPrimera still works after the user has moved to Segunda.
        Assert.Equal("Primera", redes.getUserInfoNombreRed(idPrimera, "galvalia_2012"))
    End Sub

    <Fact>
    Public Sub RedOficialPorSubempresa_ChoquesYCambioDeOficial()
        Dim empresa As String = Datos.Unico("E")
        ' Four official networks. Subcompany lists are '|'-separated, and "Choca" has a space
        ' after its separator.
        For Each r As Object() In {New Object() {"Mia", "VN|VO"}, New Object() {"Choca", "VO| Renting"}, New Object() {"Igual", "VN|VO"}, New Object() {"Otra", "VN"}}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, SUBEMPRESA, CARPETA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES (@p0, @p1, 'A', @p2, 1, 1)", empresa, r(1), r(0))
        Next
        Dim ids = Datos.Sql.getDataTable("SELECT ID_RED, NOMBRE FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = @e", {"e"}, {empresa}).Rows.Cast(Of DataRow)().ToDictionary(Function(r) CStr(r("NOMBRE")), Function(r) CInt(r("ID_RED")))

        ' Official networks that share the subcompany VO with "Mia" but not its whole list.
        Dim choques As DataTable = redes.getRedesIgualSubempresa("galvalia_2012", ids("Mia"), empresa, "VN|VO", "VO").Tables(0)
        ' "Igual" is left out (same list as Mia) and "Otra" too (no VO). Only "Choca" shares VO
        ' with a different list.
        Assert.Equal(New String() {"Choca"}, choques.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).ToArray())
        Assert.Equal("VO", CStr(choques.Rows(0)("TIPO")))

        ' The client runs the statements it is given: all "VN|VO" networks stop being official, then "Mia" is again.
        Datos.Sql.Run(redes.setRedOficialSubempresaSQL("galvalia_2012", empresa, "VN|VO", 0))
        Datos.Sql.Run(redes.setRedOficialSubempresaSQL("galvalia_2012", empresa, "VN|VO", ids("Mia"), 1))
        Dim oficiales As String() = Datos.Sql.getDataTable("SELECT NOMBRE FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = @e AND ES_OFICIAL = 1 ORDER BY NOMBRE", {"e"}, {empresa}).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).ToArray()
        ' Igual, which also had "VN|VO", loses official status. Choca and Otra, with other lists,
        ' keep it.
        Assert.Equal(New String() {"Choca", "Mia", "Otra"}, oficiales)
    End Sub

    <Fact>
    Public Sub GrabarRedDesdeMantenimiento_CopiaLasTablasDeTrabajoDelUsuarioALaRed()
        Dim empresa As String = Datos.Unico("E"), idUnico As String = Datos.Unico("PC-")
        Dim idRed As Integer = New Random().Next(1000000, 9000000)
        ' A dealership already in the network, which the copy must replace.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, @p1, 1, 1, 9, 'Antigua')", idRed, empresa)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, 1, 'Norte')", empresa, idUnico)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, NOMBRE) VALUES (@p0, @p1, 1, 1, 'Galicia')", empresa, idUnico)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, NOMBRE, PROVINCIA) VALUES (@p0, @p1, 1, 1, 1, 'Lugo Motor', 'Lugo')", empresa, idUnico)
        ' Same company but another IDUNICO ("x" appended), so it must not be copied.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, NOMBRE, PROVINCIA) VALUES (@p0, @p1, 1, 1, 2, 'Otro usuario', 'Lugo')", empresa, idUnico & "x")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, IDPROV, NMUNI, CPOST, SPLIT) VALUES (@p0, @p1, 1, 1, 1, 0, 27, 'Lugo', 27001, 100)", idUnico, empresa)

        ' The returned statements are run directly against the database.
        Datos.Sql.Run(New RedesManager().grabarRedDesdeMantenimientoSQL("galvalia_2012", empresa, idRed, idUnico))

        Dim concesiones As String() = Datos.Sql.getDataTable("SELECT NOMBRE FROM galvalia_2012.dbo.Concesion_Redes_7 WHERE ID_RED = @r", {"r"}, {idRed}).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("NOMBRE"))).ToArray()
        ' Only the user's "Lugo Motor" remains. "Antigua" and the other user's row are absent.
        Assert.Equal(New String() {"Lugo Motor"}, concesiones)
        Dim red As DataTable = Datos.Sql.getDataTable("SELECT EMPRESA, CPOST, SPLIT FROM galvalia_2012.dbo.Red_Redes_7 WHERE ID_RED = @r", {"r"}, {idRed})
        Assert.Equal(1, red.Rows.Count)
        Assert.Equal(empresa, CStr(red.Rows(0)("EMPRESA")))
        Assert.Equal(27001, CInt(red.Rows(0)("CPOST")))
        Assert.Equal(1, Datos.Sql.getDataTable("SELECT NOMBRE FROM galvalia_2012.dbo.Zona_Redes_7 WHERE ID_RED = @r AND IDARMA = 1", {"r"}, {idRed}).Rows.Count)
    End Sub

    <Fact>
    Public Sub ConcesionesYPuntosVentaOLD_LeenLasTablasAntiguasYNoLasActuales()
        ' A network with one dealership and one point of sale in the old tables, and others in the current (_7) ones.
        Dim idRed As Integer = New Random().Next(1000000, 9000000)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, 'E', 1, 1, 1, 'Actual')", idRed)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE) VALUES (@p0, 'E', 1, 1, 1, 1, 'PV actual')", idRed)

        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes (ID_RED, EMPRESA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, 'E', 1, 2, 'Antigua')", idRed)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPV, NOMBRE) VALUES (@p0, 'E', 1, 2, 2, 'PV antiguo')", idRed)

        ' Single throws unless exactly one row comes back, so a current (_7) row leaking in would
        ' fail the test.
        Assert.Equal("Antigua", redes.getConcesionesOLD("galvalia_2012", idRed).Single().Nombre)
        Assert.Equal("PV antiguo", redes.getPuntosVentaOLD("galvalia_2012", idRed).Single().Nombre)
    End Sub

End Class
