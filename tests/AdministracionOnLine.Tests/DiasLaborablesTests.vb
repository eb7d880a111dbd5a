''' <summary>DiasLaborablesPaisManager: a working day matched to the same working day of an earlier month.</summary>
Public Class DiasLaborablesTests

    ''' <summary>A month of a country's calendar, Monday to Friday working.</summary>
    Private Shared Sub Mes(pais As String, año As Integer, mes As Integer)
        For dia As Integer = 1 To Date.DaysInMonth(año, mes)
            Dim fecha As New Date(año, mes, dia)
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.DiasLaborablesPais (PAIS, FECHA, AÑO, MES, DIA, LABORABLE) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                          pais, fecha, año, mes, dia, If(fecha.DayOfWeek = DayOfWeek.Saturday OrElse fecha.DayOfWeek = DayOfWeek.Sunday, 0, 1))
        Next
    End Sub

    <Fact>
    Public Sub MismoDiaLaborableDelAñoAnterior_FechaDelAñoAnterior()
        Dim pais As String = Datos.Unico("P").Substring(0, 5)
        Mes(pais, 2023, 3)

        ' The 2nd working day of March 2023 (Wednesday the 1st is the first).
        Assert.Equal("20230302", DiasLaborablesPaisManager.Instance.getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera("20240315", 2, pais))
    End Sub

    <Fact>
    Public Sub FechaNormalizada_SinLaborablesAunEnElMes_PrimerLaborableDelMesAnterior()
        ' The lookups read Spain's calendar; January 1987 is the test's own.
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.DiasLaborablesPais WHERE PAIS = 'ES' AND AÑO = 1987")
        Mes("ES", 1987, 1)

        ' Sunday 1 February: no working day has passed yet this month.
        Assert.Equal("19870101", DiasLaborablesPaisManager.Instance.GetFechaNormalizada("19870201"))
    End Sub

End Class
