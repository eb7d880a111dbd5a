''' <summary>The plug-in start: InicioDll.usaDll with the development object (ObjetoDeInicioParaDesarrollo).</summary>
Public Class InicioTests

    <Fact>
    Public Sub UsaDll_ConElObjetoDeDesarrollo_LlenaElUsuarioYAbreElMenu()
        Dim obj As Object = New ObjetoDeInicioParaDesarrollo().getObjDesarrollo()

        Call New InicioDll().usaDll(obj)

        Assert.Equal("DEV01", UserInfo.IdUser)
        Assert.Equal("galvalia_2012", UserInfo.DataBase)
        Dim menu As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmPassCoberturas)
        Assert.NotNull(menu)
        Assert.True(menu.Visible)
        menu.Hide()
    End Sub

End Class
