''' <summary>
''' Splits a list of values into ranges of equal width between its minimum and its maximum.
''' </summary>
Public Class TramosManager

    ''' <summary>
    ''' Returns numTramos ranges, lowest first. Inner bounds are rounded to two decimals; each range
    ''' starts where the previous one ends, the first at the minimum and the last at the maximum.
    ''' NReg counts the values of each range, a value on a shared bound going to the lower range
    ''' (the first range that holds it, as CustomColorizer colours it). An empty list or a count
    ''' below one gives no ranges.
    ''' </summary>
    Public Function calcularTramosIguales(valores As List(Of Decimal), numTramos As Integer) As List(Of TramosModel)
        Dim tramos As New List(Of TramosModel)
        If valores Is Nothing OrElse valores.Count = 0 OrElse numTramos < 1 Then Return tramos

        Dim minimo As Decimal = valores.Min
        Dim maximo As Decimal = valores.Max
        Dim ancho As Decimal = (maximo - minimo) / numTramos

        Dim inferior As Decimal = minimo
        For i As Integer = 1 To numTramos
            Dim superior As Decimal = If(i = numTramos, maximo, Math.Round(minimo + ancho * i, 2))
            tramos.Add(New TramosModel With {.TramoInferior = inferior, .TramoSuperior = superior})
            inferior = superior
        Next

        For Each valor As Decimal In valores
            Dim tramo As TramosModel = tramos.First(Function(t) valor >= t.TramoInferior AndAlso valor <= t.TramoSuperior)
            tramo.NReg += 1
        Next
        Return tramos
    End Function

End Class
