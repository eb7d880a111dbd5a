Imports Xunit

Public Class TramosManagerTests

    <Fact>
    Public Sub CalcularTramosIgualesSplitsBetweenMinAndMaxAndCountsEachValueOnce()
        Dim valores As New List(Of Decimal) From {0D, 1D, 2D, 3D, 4D, 5D, 6D, 7D, 8D, 10D}
        ' Min 0 and max 10 split into 3 equal widths of 10/3, with bounds rounded to two decimals:
        ' 0, 3.33, 6.67, 10.
        Dim tramos As List(Of ListaToTramos.TramosModel) = New ListaToTramos.TramosManager().calcularTramosIguales(valores, 3)

        Assert.Equal(3, tramos.Count)
        Assert.Equal({0D, 3.33D, 6.67D}, tramos.Select(Function(t) t.TramoInferior).ToArray())
        Assert.Equal({3.33D, 6.67D, 10D}, tramos.Select(Function(t) t.TramoSuperior).ToArray())
        ' 0–3 fall in the first range, 4–6 in the second, and 7, 8 and 10 in the last, so the
        ' maximum is counted once, in the last range.
        Assert.Equal({4, 3, 3}, tramos.Select(Function(t) t.NReg).ToArray())
    End Sub

    <Fact>
    Public Sub CalcularTramosIgualesGivesOneRangeHoldingAllEqualValues()
        ' Equal values give zero width: both land in the first range, and the second range is
        ' empty but still ends at 5.
        Dim tramos = New ListaToTramos.TramosManager().calcularTramosIguales(New List(Of Decimal) From {5D, 5D}, 2)

        Assert.Equal(2, tramos.Count)
        Assert.Equal(2, tramos(0).NReg)
        Assert.Equal(0, tramos(1).NReg)
        Assert.Equal(5D, tramos(1).TramoSuperior)
    End Sub
End Class
