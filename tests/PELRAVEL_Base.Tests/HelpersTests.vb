''' <summary>
''' Checks two helpers on in-memory input only: date text in yyyyMMdd form moved back a month or a
''' year, or forward to the month's end, and a converter from DataTable rows to typed objects. The
''' date cases cross month and year ends, including a leap February, and dashed text must throw
''' FormatException. The converter matches columns to properties by name in any letter case,
''' converts numbers to each property's type, turns DBNull into Nothing and skips columns that have
''' no property.
''' </summary>
Public Class FechasHelperTests

    <Fact>
    Public Sub FechasYyyyMMddAlCambiarDeAnio()
        Assert.Equal("20231215", FechasHelper.fechaMesAnterior("20240115"))
        ' When the earlier month is shorter, the day drops to that month's last day; the year
        ' shift does the same for a leap February.
        Assert.Equal("20231130", FechasHelper.fechaMesAnterior("20231231"))
        Assert.Equal("20230228", FechasHelper.fechaAñoAnterior("20240229"))
        Assert.Equal("20221231", FechasHelper.fechaAñoAnterior(FechasHelper.fechaAñoAnterior("20241231")))
        Assert.Equal("20231231", FechasHelper.fechaFinMesActual("20231201"))
        Assert.Equal("20240229", FechasHelper.fechaFinMesActual("20240201"))
        Assert.Equal("Diciembre", FechasHelper.nombreMes(New Date(2023, 12, 31).ToString()))
    End Sub

    <Fact>
    Public Sub FechaMalFormadaLanza()
        Assert.Throws(Of FormatException)(Function() FechasHelper.fechaMesAnterior("2024-01-15"))
    End Sub

End Class

Public Class ConvertidoresDatatableTests

    Public Class Provincia
        Public Property IdProv As Integer
        Public Property Nombre As String
        ''' <summary>
        ''' Nullable, so a DBNull cell can map to Nothing.
        ''' </summary>
        Public Property Poblacion As Long?
    End Class

    <Fact>
    Public Sub CadaColumnaLlenaLaPropiedadDeSuNombre()
        Dim dt As New DataTable()
        dt.Columns.Add("IDPROV", GetType(Long))
        dt.Columns.Add("nombre", GetType(String))
        dt.Columns.Add("Poblacion", GetType(Integer))
        dt.Columns.Add("Sobrante", GetType(String))
        dt.Rows.Add(28L, "Madrid", 6000000, "x")
        dt.Rows.Add(8L, DBNull.Value, DBNull.Value, "y")

        Dim lista As List(Of Provincia) = ConvertidoresDatatable.dataTableToListOfCustomType(Of Provincia)(dt)

        Assert.Equal(2, lista.Count)
        Assert.Equal(28, lista(0).IdProv)
        Assert.Equal("Madrid", lista(0).Nombre)
        Assert.Equal(6000000L, lista(0).Poblacion)
        Assert.Null(lista(1).Nombre)
        Assert.Null(lista(1).Poblacion)
    End Sub

End Class
