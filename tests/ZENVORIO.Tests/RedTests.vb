Imports System.Reflection

''' <summary>Network maintenance (frmRed5) on the user's working copy of the network (Arma_7, Zona_7).</summary>
Public Class RedTests

    ''' <summary>A tile of the screen's menu clicked as the user does.</summary>
    Private Shared Sub Pulsar(tile As DevExpress.XtraBars.Navigation.NavElement)
        tile.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tile, Nothing)
    End Sub

    <Fact>
    Public Sub InsertarZona_BajoElAreaManagerElegido_LaGuardaEnLaCopiaDeTrabajo()
        Inicio.Usuario()
        Dim idArma As Integer = New Random().Next(100, 999)
        Dim nombreZona As String = Datos.Unico("Zona")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_Mantenimiento (ID_USER, NOMBRE_RED, NOMBRE_EMPRESA, FECHA_DESCARGA) VALUES (@p0, 'Red', @p1, GETDATE())", UserInfo.IdUnico, UserInfo.Red)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, 'AM de prueba')", UserInfo.Red, UserInfo.IdUnico, idArma)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_7 (EMPRESA, IDUNICO, IDREGION, NOMBRE) VALUES (@p0, @p1, 1, 'Región')", UserInfo.Red, UserInfo.IdUnico)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES ('8', 'Barcelona', @p0, @p1, @p2, @p3)", UserInfo.IdUser, UserInfo.PassUser, UserInfo.DataBase, UserInfo.Product)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Dim am As Integer = f.Dev_lstMantAM.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString() = idArma & " | AM de prueba")
            Assert.True(am >= 0)
            f.Dev_lstMantAM.SetSelected(am, True)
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

End Class
