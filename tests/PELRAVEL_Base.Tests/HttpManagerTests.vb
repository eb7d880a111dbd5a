''' <summary>HttpManager against the WebApi host and the SQL Server stand-in (bash run.sh services).</summary>
Public Class HttpManagerTests

    <Fact>
    Public Sub GetDataTable_EnviaElObjetoOElJsonYLeeLaTablaDelHost()
        ' A fresh product name, so the host's answer can only come from the row inserted below.
        Dim app As String = "PRUEBA_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim bd As New SqlBase()
        bd.executeNonQuery("INSERT INTO [Instalador].[dbo].[VERSIONES] (APP, VERSION, VERSION_MINIMA) VALUES (@App, '2.1.0', '1.5.0')", {"App"}, {app})
        Try
            ' The anonymous object is sent as the request data, and the host answers with the
            ' version row for that product.
            Dim dt As DataTable = HttpManager.Instance.GetDataTable("Instalador/getVersion", New With {.producto = app}, True, New TimeSpan())
            Assert.Equal("2.1.0", CStr(dt.Rows(0)("VERSION")))
            Assert.Equal("1.5.0", CStr(dt.Rows(0)("VERSION_MINIMA")))

            ' The same route, with the request given as ready JSON text through the async call and
            ' blocked on with Result.
            Dim dtJson As DataTable = New HttpManager().GetDataTableAsync("Instalador/getVersion", "{""producto"":""" & app & """}").Result
            Assert.Equal("2.1.0", CStr(dtJson.Rows(0)("VERSION")))
        Finally
            ' The row is removed even when an assert fails.
            bd.executeNonQuery("DELETE FROM [Instalador].[dbo].[VERSIONES] WHERE APP = @App", {"App"}, {app})
        End Try
    End Sub

    <Fact>
    Public Sub RutaDesconocidaLanzaConElTextoDelHost()
        Dim ex As Net.WebException = Assert.Throws(Of Net.WebException)(Function() HttpManager.Instance.GetString("Instalador/noExiste", Nothing, Nothing))

        Assert.Contains("Instalador/noExiste", ex.Message)
        ' The exception carries the host's 404 response as well as the route in its message.
        Assert.Equal(Net.HttpStatusCode.NotFound, CType(ex.Response, Net.HttpWebResponse).StatusCode)
    End Sub

End Class
