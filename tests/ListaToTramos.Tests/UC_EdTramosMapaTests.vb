Imports System.Drawing
Imports Xunit

Public Class UC_EdTramosMapaTests

    ''' <summary>
    ''' Builds the panel's input: one Valor column and four palette columns, each holding the same
    ''' nine colours, so any palette starts with #102030.
    ''' </summary>
    Private Shared Function Datos(ParamArray valores As Decimal()) As ListaToTramos.DatosYPaletas_Model
        Dim dtDatos As New DataTable
        dtDatos.Columns.Add("Valor", GetType(Decimal))
        For Each v In valores
            dtDatos.Rows.Add(v)
        Next
        Dim dtPaletas As New DataTable
        For i As Integer = 0 To 3
            dtPaletas.Columns.Add("Paleta" & i, GetType(String))
        Next
        Dim paleta = "#102030,#112233,#223344,#334455,#445566,#556677,#667788,#778899,#8899AA"
        dtPaletas.Rows.Add(paleta, paleta, paleta, paleta)
        Return New ListaToTramos.DatosYPaletas_Model With {.DtDatos = dtDatos, .DtPaletas = dtPaletas}
    End Function

    <Fact>
    Public Sub LoadedPanelGivesOneRangeOverAllValuesInTheFirstPaletteColourAndLoadsOnlyOnceUntilReset()
        Dim instancia As New ListaToTramos.Instancia
        ' Resets the shared instance so the panel below loads even if another test loaded one
        ' first.
        instancia.IniciarInstancia(False)

        Dim panel = New ListaToTramos.UC_EdTramosMapa().cargarControl(Datos(5D, 12.5D, 40D))
        Dim tramos = panel.getTramos()
        ' A fresh panel holds one range, from the minimum 5 to the maximum 40, painted in the
        ' palette's first colour.
        Assert.Single(tramos)
        Assert.Equal(5.0F, tramos(0).Item1)
        Assert.Equal(40.0F, tramos(0).Item2)
        Assert.Equal(ColorTranslator.FromHtml("#102030").ToArgb(), tramos(0).Item3.ToArgb())
        ' The legend item spells the range as "De min --> max".
        Assert.Equal("De 5 --> 40", panel.getLeyenda("Matriculaciones", "").CustomItems(0).Text)

        ' Until the map form resets the instance, another panel is not loaded.
        Assert.Empty(New ListaToTramos.UC_EdTramosMapa().cargarControl(Datos(1D, 2D)).getTramos())
        ' After a reset a new panel loads again and gets its one range.
        instancia.IniciarInstancia(False)
        Assert.Single(New ListaToTramos.UC_EdTramosMapa().cargarControl(Datos(1D, 2D)).getTramos())
        ' Reset again so the next test starts unloaded.
        instancia.IniciarInstancia(False)
    End Sub

End Class
