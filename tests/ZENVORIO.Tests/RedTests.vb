Imports System.Reflection

''' <summary>Network maintenance (frmRed5) on the user's working copy of the network (Arma_7, Zona_7).</summary>
Public Class RedTests

    ''' <summary>A tile of the screen's menu clicked as the user does.</summary>
    Private Shared Sub Pulsar(tile As DevExpress.XtraBars.Navigation.NavElement)
        tile.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tile, Nothing)
    End Sub

    ''' <summary>A network downloaded for maintenance, with one area manager, one region and one province.</summary>
    Private Shared Function RedEnMantenimiento() As Integer
        Inicio.Usuario()
        Dim idArma As Integer = New Random().Next(100, 999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_Mantenimiento (ID_USER, NOMBRE_RED, NOMBRE_EMPRESA, FECHA_DESCARGA) VALUES (@p0, 'Red', @p1, GETDATE())", UserInfo.IdUnico, UserInfo.Red)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, 'AM de prueba')", UserInfo.Red, UserInfo.IdUnico, idArma)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_7 (EMPRESA, IDUNICO, IDREGION, NOMBRE) VALUES (@p0, @p1, 1, 'Región')", UserInfo.Red, UserInfo.IdUnico)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES ('8', 'Barcelona', @p0, @p1, @p2, @p3)", UserInfo.IdUser, UserInfo.PassUser, UserInfo.DataBase, UserInfo.Product)
        Return idArma
    End Function

    Private Shared Sub ElegirAreaManager(f As SIMMIX_RED.frmRed5, idArma As Integer)
        Dim am As Integer = f.Dev_lstMantAM.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = idArma & " | AM de prueba")
        Assert.True(am >= 0)
        f.Dev_lstMantAM.SetSelected(am, True)
    End Sub

    <Fact>
    Public Sub InsertarZona_BajoElAreaManagerElegido_LaGuardaEnLaCopiaDeTrabajo()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            ElegirAreaManager(f, idArma)
            Pulsar(f.zonasInsertar2)
            Assert.Equal(idArma.ToString(), f.txtMantZonaAM.Text)
            f.txtMantZonaN.Text = "7"
            f.txtMantZonaNombre.Text = nombreZona
            f.btnMantZonaAceptar.PerformClick()
            Assert.Empty(dialogos.Textos)
        End Using

        Dim zona = Datos.Sql.Tabla("SELECT IDZONA, EMPRESA FROM galvalia_2012.dbo.Zona_7 WHERE IDUNICO = @p0 AND IDARMA = @p1 AND NOMBRE = @p2", UserInfo.IdUnico, idArma, nombreZona)
        Assert.Equal(1, zona.Rows.Count)
        Assert.Equal(7, CInt(zona.Rows(0)("IDZONA")))
        Assert.Equal(UserInfo.Red, CStr(zona.Rows(0)("EMPRESA")))
    End Sub

    <Fact>
    Public Sub BorrarZona_SuTerritorioPasaALaZona99()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim cp As Integer = New Random().Next(10000, 52999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, NOMBRE) VALUES (@p0, @p1, @p2, 5, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, nombreZona)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 5, 1, 8, 'Municipio', @p2, 1, 100, @p3)", UserInfo.IdUnico, UserInfo.Red, cp, idArma)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            ElegirAreaManager(f, idArma)
            f.Dev_lstMantAM.GetType().GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.Dev_lstMantAM, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Dim zona As Integer = f.Dev_lstMantZonas.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().EndsWith(" | " & nombreZona))
            Assert.True(zona >= 0)
            f.Dev_lstMantZonas.SetSelected(zona, True)
            Pulsar(f.zonasBorrar2)
            Assert.Contains(dialogos.Textos, Function(t) t.Contains("'99 - Sin Terr. Asignado'"))
        End Using

        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Zona_7 WHERE IDUNICO = @p0 AND NOMBRE = @p1", UserInfo.IdUnico, nombreZona).Rows.Count)
        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION FROM galvalia_2012.dbo.Red_7 WHERE IDUNICO = @p0 AND CPOST = @p1", UserInfo.IdUnico, cp)
        Assert.Equal(1, territorio.Rows.Count)
        Assert.Equal(99, CInt(territorio.Rows(0)("IDARMA")))
        Assert.Equal(99, CInt(territorio.Rows(0)("IDZONA")))
        Assert.Equal(999, CInt(territorio.Rows(0)("IDCONCESION")))
    End Sub

    <Fact>
    Public Sub PublicarRed_CrearNueva_GuardaLaCopiaDeTrabajoComoRed()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreRed As String = Datos.Unico("Red")
        Dim cp As Integer = New Random().Next(10000, 52999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE, CARPETA, VISIBLE) VALUES (@p0, @p1, 'Carpeta', 1)", UserInfo.Red, Datos.Unico("Otra"))
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrTipoSubempresas (tipo, PRODUCT, Empresa) VALUES ('VN', @p0, @p1), ('VO', @p0, @p1)", UserInfo.Product, UserInfo.Red)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 5, 1, 8, 'Municipio', @p2, 1, 100, @p3)", UserInfo.IdUnico, UserInfo.Red, cp, idArma)

        ' The dialog frmGuardarRed, answered as the user does: a name, a new folder, the first network type.
        Dim respuesta As New Timer With {.Interval = 200}
        AddHandler respuesta.Tick, Sub()
                                       Dim g = Application.OpenForms.OfType(Of SIMMIX_RED.frmGuardarRed)().FirstOrDefault()
                                       If g Is Nothing OrElse Not g.Visible OrElse g.lstSubEmpresa.ItemCount = 0 Then Return
                                       respuesta.Stop()
                                       g.txtNombreRed.Text = nombreRed
                                       g.chkCarpetaNueva.Checked = True
                                       g.txtCarpeta.Text = "Carpeta"
                                       g.lstSubEmpresa.SetSelected(0, True)
                                       g.btnAceptar.PerformClick()
                                   End Sub
        ' frmGuardarRed hands its answers to the program's own frmRed5 (the default instance), as the menu tile opens it.
        Dim f As SIMMIX_RED.frmRed5 = ZENVORIO.My.MyProject.Forms.frmRed5
        Using dialogos As New Dialogos()
            f.Show()
            respuesta.Start()
            Pulsar(f.navPublicar)
            Menus.Pulsar("Crear nueva")
            respuesta.Dispose()
            f.Close()
        End Using

        Dim red = Datos.Sql.Tabla("SELECT ID_RED, CARPETA, SUBEMPRESA FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = @p0 AND NOMBRE = @p1", UserInfo.Red, nombreRed)
        Assert.Equal(1, red.Rows.Count)
        Assert.Equal("Carpeta", CStr(red.Rows(0)("CARPETA")))
        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA FROM galvalia_2012.dbo.Red_Redes_7 WHERE ID_RED = @p0 AND CPOST = @p1", red.Rows(0)("ID_RED"), cp)
        Assert.Equal(1, territorio.Rows.Count)
        Assert.Equal(idArma, CInt(territorio.Rows(0)("IDARMA")))
    End Sub

End Class
