''' <summary>SegmentacionManager (held by ZENVORIO's network simulation screen): has a segmentation changed since a date.</summary>
Public Class SegmentacionTests

    <Fact>
    Public Sub ChequeoFechaSegmentacion_PorIdSeg()
        Dim idSeg As Integer = New Random().Next(100000, 900000)
        ' The segmentation's LAST_MOD is 10 March 2024.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones (ID_SEG, NOMBRE, EMPRESA, LAST_MOD) VALUES (@p0, 'Seg', 'PELRAVEL', @p1)", idSeg, New Date(2024, 3, 10))
        Dim segmentaciones As SegmentacionManager = SegmentacionManager.Instance

        ' The same date as LAST_MOD gives True; a day later gives False.
        Assert.True(segmentaciones.chequeoFechaSegmentacion(New Date(2024, 3, 10), "galvalia_2012", idSeg))
        Assert.False(segmentaciones.chequeoFechaSegmentacion(New Date(2024, 3, 11), "galvalia_2012", idSeg))
    End Sub

    <Fact>
    Public Sub ChequeoFechaSegmentacionOficial_MarcaSinSegmentacionOficial()
        Dim segmentaciones As SegmentacionManager = SegmentacionManager.Instance

        ' A new, unique brand has no official segmentation, so the check is False.
        Assert.False(segmentaciones.chequeoFechaSegmentacionOficial(New Date(2024, 3, 10), "galvalia_2012", Datos.Unico("M")))
    End Sub

End Class
