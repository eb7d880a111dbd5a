''' <summary>estadisticasManager: the latest hours of queries, oldest first.</summary>
Public Class EstadisticasTests

    <Fact>
    Public Sub GetQuerysSimmixPorHora_LasUltimasHorasEnOrdenDeCalendario()
        ' The last hour of a month and the first of the next, later than any other row.
        Dim sql As String = "INSERT INTO administracionOnline.dbo.estadisticasOnline (IdUser, DateTimeQuery, NumReg) VALUES (@p0, @p1, 1)"
        Datos.Sql.Run(sql, Datos.Unico("u"), New DateTime(2099, 11, 30, 23, 10, 0))
        Datos.Sql.Run(sql, Datos.Unico("u"), New DateTime(2099, 12, 1, 0, 10, 0))

        Dim horas As DataTable = estadisticasManager.Instance.getQuerysSimmixPorHora()

        Dim ultimas = horas.Rows.Cast(Of DataRow)().Skip(horas.Rows.Count - 2).Select(Function(r) CStr(r("Dia")) & " " & CInt(r("Hora"))).ToArray()
        Assert.Equal({"2099-11-30 23", "2099-12-01 0"}, ultimas)
    End Sub

End Class
