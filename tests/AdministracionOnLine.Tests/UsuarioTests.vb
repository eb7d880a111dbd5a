''' <summary>AdministracionOnLine/Usuarios and EstadoBD routes: login check, radius colours, database being updated, date of the data.</summary>
Public Class UsuarioTests

    <Fact>
    Public Sub ComprobarLogin_DevuelveLosPermisosDelUsuarioSoloConSuClave()
        Dim usuario As String = Datos.Unico("u")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.NewPermisos (IdUser, PassUser, Product, BbDd, Empresa, MaxTimeOut, AdminRed, Graficos, AccesoDesRed) " &
                      "VALUES (@p0, 'clave', 'galvalia_2012', 'galvalia_2012', 'PELRAVEL', 600, 'SI', 1, '1')", usuario)

        ' Fields come back from the permission row: Graficos stored as 1 reads as True, and
        ' AdminRed stays the text 'SI'.
        Dim u As Usuario = UsuarioManager.Instance.comprobarLogin(usuario, "clave", "1.0")

        Assert.Equal("galvalia_2012", u.BbDd)
        Assert.Equal("PELRAVEL", u.Empresa)
        Assert.Equal(600, u.MaxTimeOut)
        Assert.True(u.Graficos)
        Assert.Equal("SI", u.AdminRed)
        ' A wrong password gives Nothing, not an exception.
        Assert.Null(UsuarioManager.Instance.comprobarLogin(usuario, "otra", "1.0"))
    End Sub

    <Fact>
    Public Sub GetColoresRadio_OrdenadosPorRadio()
        Dim color As String = Datos.Unico("#")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ColoresRadio (Radio, Color) VALUES (9000, @p0)", color)
        ' Both rows share one fresh colour; 9000 goes in before 8000, so any ascending order must
        ' come from the read itself.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ColoresRadio (Radio, Color) VALUES (8000, @p0)", color)

        Dim radios As Integer() = UsuarioManager.Instance.getColoresRadio().Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("Radio"))).ToArray()

        ' Compares the list with its own sorted copy, which also covers whatever other rows the
        ' table holds.
        Assert.Equal(radios.OrderBy(Function(x) x).ToArray(), radios)
        Assert.Contains(8000, radios)
    End Sub

    <Fact>
    Public Sub EstaActualizandoProducto_SoloConSI()
        Dim producto As String = Datos.Unico("prod")
        ' The current and previous flags differ, so each method can be shown to read its own
        ' column.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.estadoBD (PRODUCT, BBDD, Actualizando, ActualizandoPrev) VALUES (@p0, @p0, 'SI', 'NO')", producto)
        Dim estado As EstadoBDManager = EstadoBDManager.Instance

        Assert.True(estado.estaActualizandoProducto(producto))
        Assert.False(estado.estaActualizandoProductoPrev(producto))
        ' A product with no row reads as not updating.
        Assert.False(estado.estaActualizandoProducto(Datos.Unico("sinfila")))

    End Sub

    <Fact>
    Public Sub GetMaxFecha_UltimaFechaHastaDelProducto()
        Dim producto As String = Datos.Unico("prod")
        ' Two end dates, the later inserted first, so the result must be the maximum and not
        ' simply the last insert.
        For Each hasta As String In {"2024-03-31", "2024-02-29"}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.BDactualizaciones (Hora_Actualizacion, fecha_HASTA, Product, BbDd) VALUES (GETDATE(), @p0, @p1, 'galvalia_2012')", hasta, producto)
        Next

        Dim actualizaciones As BDActualizacionesManager = BDActualizacionesManager.Instance
        Assert.Equal(New Date(2024, 3, 31), actualizaciones.getMaxFecha(producto))
    End Sub

End Class
