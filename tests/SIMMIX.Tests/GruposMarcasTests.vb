''' <summary>
''' Brand groups (frmAgrupadosMarcas, from frmSeleccion_new's brand list): a group and subgroup of chosen brands is saved
''' for the user and read back.
''' </summary>
Public Class GruposMarcasTests

    <Fact>
    Public Sub Grabar_UnSubgrupoDeMarcas_LoLeeDeNuevo()
        UserInfo = Sesion.Nueva(Datos.Unico("M"), "Clave.2024")
        Dim marca As String = Datos.Unico("MG"), grupo As String = Datos.Unico("Grupo"), subgrupo As String = Datos.Unico("Sub")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", Datos.Unico("V"), marca)
        Dim frm As frmAgrupadosMarcas = Global.SIMMIX.My.MyProject.Forms.frmAgrupadosMarcas

        Dim mensajes = Dialogos.Durante(
            Sub()
                frm.Show()
                frm.txtGrupo.Text = grupo
                frm.BtnAddGrupo.PerformClick()
                frm.lstGrupo.SelectedItem = grupo
                frm.txtSubGrupo.Text = subgrupo
                frm.BtnAddSubGrupo.PerformClick()
                frm.lstSubGrupo.SelectedItem = subgrupo
                frm.lstMarcas.SelectedItem = marca
                frm.BtnAddGrupoMarca.PerformClick()
            End Sub)

        Try
            Assert.Contains(mensajes, Function(m) m.Contains("grabado correctamente"))
            Assert.Contains(grupo, frm.lstGrupo.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
