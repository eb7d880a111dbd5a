''' <summary>Invasions' dealer summary (frmGridResumenConcesiones): each dealer's sales inside its own territory, outside it, and by others inside it.</summary>
Public Class ResumenConcesionesTests

    <Fact>
    Public Sub Resumen_CuentaVentasDentroFueraYDeOtrosEnSuTerritorio()
        Inicio.Usuario()
        ' A month of this run only, so other runs' sales stay out of the summary.
        Dim mes As New Date(New Random().Next(1950, 1999), New Random().Next(1, 12), 1)
        Dim zona As String = New Random().Next(100000, 999999).ToString()
        Dim a As String = Datos.Unico("ConcA"), b As String = Datos.Unico("ConcB")
        Dim venta = Sub(territ As String, idTerrit As String, vende As String, idVende As String)
                        Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, ID_ZONA_TERRIT, ZONA_TERRIT, ID_CONCES_TERRIT, CONCES_TERRIT, ID_ZONA_VENTA, ID_CONCES_VENTA_COMP, CONCES_VENTA) " &
                                      "VALUES (@p0, @p0, 1, @p1, 'Zona', @p2, @p3, @p1, @p4, @p5)", mes.AddDays(3), zona, idTerrit, territ, idVende, vende)
                    End Sub
        venta(a, "1", a, "1")      ' A sells in its own territory
        venta(b, "2", a, "1")      ' A sells in B's territory
        venta(a, "1", b, "2")      ' B sells in A's territory

        Dim filas As List(Of DataRow)
        Using dialogos As New Dialogos(), f As New frmGridResumenConcesiones()
            f.desde = CStr(mes)
            f.hasta = CStr(mes.AddMonths(1).AddDays(-1))
            f.Show()
            filas = CType(f.grdDatos.DataSource, DataTable).Rows.Cast(Of DataRow)().ToList()
        End Using

        Dim propia As DataRow = filas.Single(Function(r) CStr(r("Concesion_T")) = a AndAlso CStr(r("Concesion")) = a)
        Assert.Equal("1", CStr(propia("V_Dentro")))
        Assert.Equal("1", CStr(propia("V_Fuera")))
        Assert.Equal("1", CStr(propia("V_Otros")))
        Assert.Contains(filas, Function(r) CStr(r("Concesion_T")) = a AndAlso CStr(r("Concesion")) = b AndAlso CStr(r("V_Otros")) = "1")
    End Sub

End Class
