''' <summary>
''' The rest of the hub's buttons (PantallasTests' main view): the post-sale tiles.
''' </summary>
Partial Public Class PantallasTests

    <Fact>
    Public Sub PVTiles_AbrenLaRedYElDesarrolloDeRed()
        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.PVConsultar))
        Assert.True(Abierto("frmRed_Usuario"))

        Dim mensajes = Dialogos.Durante(Sub() Dialogos.Pulsar(frm.PVDesarrollo))
        Assert.True(Abierto("frmPassCoberturas"), String.Join(" | ", mensajes))
    End Sub

End Class
