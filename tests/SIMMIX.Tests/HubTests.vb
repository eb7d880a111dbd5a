''' <summary>
''' The rest of the hub's buttons (PantallasTests' main view): the post-sale tiles and the addresses opened in the
''' browser (no browser here: the start fails and the error names the address).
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

End Class
