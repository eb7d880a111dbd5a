''' <summary>Coverage: frmCobSeleccion's "Calcular red" rebuilds Cobertura_Marcas_PV for the chosen network.</summary>
Public Class CoberturaTests

    <Fact>
    Public Sub CalcularRed_EscribeCadaRutaEnSuBandaDeCincoMinutos()
        Inicio.Usuario()
        Dim nombre As String = Datos.Unico("Red")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombre)
        Dim idRed As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombre).Rows(0)(0))
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, 1, 10, 'Conc')", idRed)
        ' Postcodes of this run only (four digits, as the 0-led ones are stored as numbers), so other runs' routes stay apart.
        Dim cp As Integer = New Random().Next(100, 999) * 10
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.RUTAS_CP WHERE CP_START = @p0", cp)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, IDZONA, IDCONCESION, IDPV, NOMBRE, CP) VALUES (@p0, 1, 10, 100, 'PV', @p1)", idRed, cp.ToString())
        For Each ruta In {New With {.fin = cp + 1, .t = 4.0}, New With {.fin = cp + 2, .t = 10.0}, New With {.fin = cp + 3, .t = 12.0}, New With {.fin = cp + 4, .t = 80.0}}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.RUTAS_CP (CP_START, CP_END, LATITUD_START, LONGITUD_START, LATITUD_END, LONGITUD_END, TIEMPO) VALUES (@p0, @p1, 41.4, 2.1, 41.5, 2.2, @p2)", cp, ruta.fin, ruta.t)
        Next

        Using dialogos As New Dialogos(), f As New frmCobSeleccion()
            f.Show()
            Dim redes = Inicio.Control(Of DevExpress.XtraEditors.ListBoxControl)(f, "lstRedes")
            Dim mia As Integer = Enumerable.Range(0, redes.ItemCount).Single(Function(i) CInt(DirectCast(redes.GetItem(i), DataRowView)("ID_RED")) = idRed)
            redes.SetSelected(mia, True)
            For Each otra As Integer In redes.SelectedIndices.Cast(Of Integer)().Where(Function(i) i <> mia).ToList()
                redes.SetSelected(otra, False)
            Next
            Inicio.Control(Of DevExpress.XtraEditors.SimpleButton)(f, "btnCalcularRed").PerformClick()
            Assert.Contains("Recarga finalizada", dialogos.Textos)
        End Using

        Dim filas = Datos.Sql.Tabla("SELECT CP_END, RADIO, CP_START, CONCESION FROM galvalia_2012.dbo.Cobertura_Marcas_PV WHERE ID_RED = @p0 AND RADIO < 9999", idRed).Rows.Cast(Of DataRow)().ToList()
        Dim bandas = filas.ToDictionary(Function(r) CStr(r("CP_END")), Function(r) CInt(r("RADIO")))
        Assert.Equal(3, bandas.Count)
        Assert.Equal(5, bandas((cp + 1).ToString("00000")))
        Assert.Equal(10, bandas((cp + 2).ToString("00000")))     ' exactly 10 stays in the 10 band
        Assert.Equal(15, bandas((cp + 3).ToString("00000")))     ' past 75 minutes no band takes the fourth
        Assert.All(filas, Sub(r) Assert.Equal(cp.ToString("00000"), CStr(r("CP_START"))))
        Assert.All(filas, Sub(r) Assert.Equal("Conc", CStr(r("CONCESION"))))
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Carga_Cobertura_Marcas_Pv WHERE id_red = @p0 AND NOMBRE = @p1", idRed, nombre).Rows.Count)
    End Sub

End Class
