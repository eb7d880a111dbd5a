''' <summary>frmMarcasFavoritas (the favourite-brands dialog of the selection panels): Guardar stores the chosen brands.</summary>
Public Class MarcasFavoritasTests

    <Fact>
    Public Sub Guardar_GuardaLasMarcasElegidasDelUsuario()
        Inicio.Usuario()
        Dim marca As String = Datos.Unico("Marca")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, @p1, 'M')", Datos.Unico("P"), marca)

        Using dialogos As New Dialogos(), f As New frmMarcasFavoritas()
            f.Show()
            ' The user's click on the brand alone (the list opens with the brands saved before selected).
            f.lstMarcas.UnSelectAll()
            f.lstMarcas.SetSelected(f.lstMarcas.Items.IndexOf(marca), True)
            ' The click on "Guardar" in the form's main menu bar, as the bar hands it on.
            Dim guardar As ToolStripItem = f.barDockControlTop.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Guardar")
            guardar.PerformClick()
            Assert.Empty(dialogos.Textos)
            Assert.True(f.IsDisposed OrElse Not f.Visible)
        End Using

        Dim guardadas = Datos.Sql.Tabla("SELECT marcas FROM administracionOnline.dbo.usrMarcasfavoritasOnline WHERE IdUser = @p0 AND PassUser = @p1 AND Product = @p2 AND BbDd = @p3",
                                        UserInfo.IdUser, UserInfo.PassUser, UserInfo.Product, UserInfo.DataBase)
        Assert.Equal("""" & marca & """", CStr(guardadas.Rows.Cast(Of DataRow)().Single()("marcas")))
    End Sub

    <Fact>
    Public Sub Abrir_SeleccionaLaMarcaGuardadaConUnaComaEnSuNombre()
        Inicio.Usuario()
        Dim marca As String = Datos.Unico("Marca") & ", S.A."
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, @p1, 'M')", Datos.Unico("P"), marca)
        Using dialogos As New Dialogos()
            ' The user saves the brand alone, then opens the dialog again.
            Using f As New frmMarcasFavoritas()
                f.Show()
                f.lstMarcas.UnSelectAll()
                f.lstMarcas.SetSelected(f.lstMarcas.Items.IndexOf(marca), True)
                f.barDockControlTop.Controls.OfType(Of ToolStrip)().Single().Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Guardar").PerformClick()
            End Using
            Using f As New frmMarcasFavoritas()
                f.Show()
                Assert.Equal({marca}, f.lstMarcas.SelectedItems.Cast(Of Object)().Select(Function(i) i.ToString()))
            End Using
            Assert.Empty(dialogos.Textos)
        End Using
    End Sub

End Class
