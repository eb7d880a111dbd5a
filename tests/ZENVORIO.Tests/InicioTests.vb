''' <summary>The plug-in start: InicioDll.usaDll with the development object (ObjetoDeInicioParaDesarrollo).</summary>
Public Class InicioTests

    <Fact>
    Public Sub UsaDll_ConElObjetoDeDesarrollo_LlenaElUsuarioYAbreElMenu()
        Dim obj As Object = New ObjetoDeInicioParaDesarrollo().getObjDesarrollo()

        ' usaDll fills UserInfo from the development object and shows frmPassCoberturas.
        Call New InicioDll().usaDll(obj)

        Assert.Equal("DEV01", UserInfo.IdUser)
        Assert.Equal("galvalia_2012", UserInfo.DataBase)
        Dim menu As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is frmPassCoberturas)
        Assert.NotNull(menu)
        Assert.True(menu.Visible)
        menu.Hide()
    End Sub

    <Fact>
    Public Sub Menu_ConLaBaseActualizandose_MuestraLaAdvertencia()
        Inicio.Usuario()
        ' Deleting first leaves a single estadoBD row for the user's product and database, marked
        ' as updating.
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.estadoBD WHERE PRODUCT = @p0 AND BBDD = @p1", UserInfo.Product, UserInfo.DataBase)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.estadoBD (Actualizando, PRODUCT, BBDD) VALUES ('SI', @p0, @p1)", UserInfo.Product, UserInfo.DataBase)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.BDactualizaciones (Hora_Actualizacion, fecha_HASTA, Product, BbDd) VALUES (@p0, @p0, @p1, @p2)", Date.Now, UserInfo.Product, UserInfo.DataBase)
        UserInfo.OpcionAdvertencias = True
        Dim aviso As Form = Nothing
        Try
            Using dialogos As New Dialogos(), menu As New frmPassCoberturas()
                menu.Show()
                Dim hasta As Date = Date.Now.AddSeconds(10)
                ' The loop polls for up to 10 seconds; DoEvents pumps the test thread's messages
                ' so the menu's timer and the warning window can run.
                While aviso Is Nothing AndAlso Date.Now < hasta
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    aviso = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = "Simmix advertencias")
                End While
                ' The menu's timer is stopped and its popup hidden before End Using disposes the
                ' menu.
                menu.Timer1.Enabled = False
                menu.m_SkinPopup.Hide()
            End Using
        Finally
            ' Reset in Finally so other tests start with warnings off and no updating row.
            UserInfo.OpcionAdvertencias = False
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.estadoBD WHERE PRODUCT = @p0 AND BBDD = @p1", UserInfo.Product, UserInfo.DataBase)
        End Try
        ' Checked after cleanup, so a missing warning still leaves the state reset.
        Assert.NotNull(aviso)
    End Sub

End Class
