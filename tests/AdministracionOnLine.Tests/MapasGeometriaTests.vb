''' <summary>AdministracionOnline/Mapas/getMapasCodigosPostales: postcode shapes as text for the map layer, chosen by an IN list.</summary>
Public Class MapasGeometriaTests

    <Fact>
    Public Sub GetMapasCodigosPostales_SoloLosCodigosPedidos()
        ' Three consecutive random postcodes are stored, and only the first and third are
        ' requested, so the middle one must not come back.
        Dim cps As Integer() = {New Random().Next(60000, 69999), 0, 0}
        cps(1) = cps(0) + 1 : cps(2) = cps(0) + 2
        For Each cp As Integer In cps
            Datos.Sql.Run("INSERT INTO mapas.dbo.Cps_all (COD_POSTAL, geom) VALUES (@p0, @p1)", cp, "POLYGON ((0 0, 1 0, 1 1, 0 0))")
        Next

        Dim dt As DataTable = UsrDatosMapasManager.Instance.getMapasCodigosPostales(New MapaCodigoPostalRequest With {.CodigosPostales = New List(Of String) From {cps(0).ToString(), cps(2).ToString()}})

        Assert.Equal("MapasCodigosPostales", dt.TableName)
        ' The rows are sorted before comparison because the result order is not asserted.
        Assert.Equal(New String() {cps(0).ToString(), cps(2).ToString()}, dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Etiqueta"))).OrderBy(Function(s) s).ToArray())
        Assert.StartsWith("POLYGON", CStr(dt.Rows(0)("geom")))
    End Sub

End Class
