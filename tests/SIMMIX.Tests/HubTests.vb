''' <summary>
''' The rest of the hub's buttons (PantallasTests' main view): the post-sale tiles, the addresses opened in the browser (no
''' browser here: the start fails and the error names the address) and the login screen's proxy test.
''' </summary>
Partial Public Class PantallasTests

    <Fact>
    Public Sub PVTiles_AbrenLaRedYElDesarrolloDeRed()
        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.PVConsultar))
        Assert.True(Abierto("frmRed_Usuario"))

        Dim mensajes = Dialogos.Durante(Sub() Dialogos.Pulsar(frm.PVDesarrollo))
        Assert.True(Abierto("frmPassCoberturas"), String.Join(" | ", mensajes))
    End Sub

    <Fact>
    Public Sub ManualDelDashboard_AbreSuDireccion()
        frm.pcDashboard.Visible = True
        Dim mensajes = Dialogos.Durante(Sub() frm.sbManualDash.PerformClick())

        Assert.Contains(mensajes, Function(m) m.Contains("Error al abrir " & PELRAVEL_Base.Configuracion.Valor("UrlManualDashboard")))
    End Sub

    <Fact>
    Public Sub Logo_AbreLaWebDePELRAVEL()
        Dim mensajes = Dialogos.Durante(Sub() Dialogos.Pulsar(frm.NavBtnLogo))

        Assert.Contains(mensajes, Function(m) m.Contains("Error al abrir " & PELRAVEL_Base.Configuracion.Valor("UrlWebPELRAVEL")))
    End Sub

    <Fact>
    Public Sub Proxy_Probar_LeeLaMatrizDelProducto()
        Dim version As String = Datos.Unico("V")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix (PRICARID) VALUES (@p0)", version)
        Try
            Dialogos.Durante(Sub() Dialogos.Pulsar(frm.NavBtnProxy))
            Dim probar = CType(frmProxy.Controls.Find("btnProbar", True).Single(), Button)
            Dim mensajes = Dialogos.Durante(Sub() probar.PerformClick())

            Assert.Equal({"Testing connection.: Ok."}, mensajes.Select(Function(m) m.Trim()))
        Finally
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.matrix WHERE PRICARID = @p0", version)
        End Try
    End Sub

End Class
