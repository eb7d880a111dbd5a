''' <summary>The coverage grid of the network analysis (UserC_gridCoberturas): each band adds the nearer ones.</summary>
Public Class CoberturasTests

    <Fact>
    Public Sub GridCoberturas_AcumulaLosPorcentajesDeCadaBanda()
        Inicio.Usuario()
        ' The analysis leaves one row per band of the own brand in the user's Cobertura table.
        Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.Cobertura WHERE ID_USUARIO = @p0", UserInfo.IdUser)
        For Each banda In {New With {.radio = 5, .merc = 12.5, .pob = 3.0, .mmes = 100.0}, New With {.radio = 10, .merc = 8.25, .pob = 2.0, .mmes = 1200.0}, New With {.radio = 15, .merc = 1.0, .pob = 1.0, .mmes = 50.0}}
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Cobertura (ID_USUARIO, seleccion, Marca, Radio, Población, por, mmes, porMercado) VALUES (@p0, 'Base', @p1, @p2, 1000, @p3, @p4, @p5)",
                          UserInfo.IdUser, UserInfo.NombreMarcaVentas, banda.radio, banda.pob, banda.mmes, banda.merc)
        Next
        ' The selection form's filter is the brand's default regions, so only the full grid is shown.
        ZENVORIO.My.MyProject.Forms.frmSeleccionRedSimulacion.regionesDefectoMarca = "00 | España"
        ZENVORIO.My.MyProject.Forms.frmSeleccionRedSimulacion.strFiltro = "Reg:'00 | España'."

        Dim fila As DataRowView
        Using dialogos As New Dialogos(), f As New Form(), grid As New UserC_gridCoberturas()
            f.Controls.Add(grid)
            f.Show()
            Assert.Empty(dialogos.Textos)
            Dim vista = CType(Inicio.Control(Of DevExpress.XtraGrid.GridControl)(grid, "gridControlCompleto").DataSource, DataView)
            fila = vista.Cast(Of DataRowView)().Single()
        End Using

        Assert.Equal(UserInfo.NombreMarcaVentas, CStr(fila("MarcaCompleto")))
        Assert.Equal(0.125, CDbl(fila("PorcenMerc5Completo")), 6)
        Assert.Equal(0.2075, CDbl(fila("PorcenMerc10Completo")), 6)
        Assert.Equal(0.2175, CDbl(fila("PorcenMerc15Completo")), 6)
        Assert.Equal(0.05, CDbl(fila("PorcenPob10Completo")), 6)
        Assert.Equal(FormatNumber(1300, 0), CStr(fila("Merc10Completo")))
        Assert.Equal(0.2175, CDbl(fila("PorcenMerc60Completo")), 6)   ' no farther band: the total stays
    End Sub

End Class
