''' <summary>
''' Brand groups (frmAgrupadosMarcas, from frmSeleccion_new's brand list): a group and subgroup of chosen brands is saved
''' for the user and read back.
''' </summary>
Public Class GruposMarcasTests

    ''' <summary>
    ''' Each step selects the entry the previous button just added, so the subgroup is created under
    ''' the new group and the brand is linked to that subgroup; in another order the next button
    ''' would have no selection to act on.
    ''' </summary>
    <Fact>
    Public Sub Grabar_UnSubgrupoDeMarcas_LoLeeDeNuevo()
        UserInfo = Sesion.Nueva(Datos.Unico("M"), "Clave.2024")
        Dim marca As String = Datos.Unico("MG"), grupo As String = Datos.Unico("Grupo"), subgrupo As String = Datos.Unico("Sub")
        ' The DATOS row carries the brand name that the last step selects in lstMarcas.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", Datos.Unico("V"), marca)
        ' This is the My.Forms default instance rather than a New form; it is disposed in the
        ' Finally, so a later access builds a fresh instance.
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

    <Fact>
    Public Sub GuardarPerfilDeTramos_SobreOtroExistente_LoSustituyeYConservaElActual()
        UserInfo = Sesion.Nueva(Datos.Unico("T"), "Clave.2024")
        Dim actual As String = Datos.Unico("Perfil"), otro As String = Datos.Unico("Perfil")
        ' grTramos names the user's current profile, which must keep its row when the other
        ' profile is overwritten.
        UserInfo.grTramos = actual
        ' The user's current ranges, and one saved range in each of the two profiles.
        Dim tramos As String = "INSERT INTO administracionOnline.dbo.usrTramosOnline{0} (IdUser, PassUser, Product, BbDd, Tipo, Id, Sel, Desde, Hasta, items{1}) VALUES (@p0, 'Clave.2024', 'galvalia', 'galvalia_2012', 'CC', '0-1000', '', 0, 1000, ''{2})"
        ' With empty arguments the template targets usrTramosOnline with no group column, which
        ' holds the user's current ranges.
        Datos.Sql.Run(String.Format(tramos, "", "", ""), UserInfo.IdUser)
        For Each perfil In {actual, otro}
            ' With "Grupos" and the extra column, the same template writes one range row per
            ' profile, e.g. NOMBREGRUPOCOMBINACION = otro.
            Datos.Sql.Run(String.Format(tramos, "Grupos", ", NOMBREGRUPOCOMBINACION", ", @p1"), UserInfo.IdUser, perfil)
        Next
        Dim frm As New frmTramosComp()
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    Dialogos.Pulsar(frm.btnAddGrupoAgrupado)
                    frm.txtNewGroup.Text = otro
                    ' txtNewGroup holds the name of a profile that already exists, so saving must
                    ' ask before overwriting; the Yes passed to Durante answers that prompt.
                    frm.SimpleButton1.PerformClick()
                End Sub, respuesta:=DialogResult.Yes)

            Dim filas = Function(perfil As String) Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.usrTramosOnlineGrupos WHERE IdUser = @p0 AND NOMBREGRUPOCOMBINACION = @p1", UserInfo.IdUser, perfil).Rows.Count
            Assert.True(mensajes.Any(Function(m) m.Contains("sobreescribir")), String.Join(" | ", mensajes))
            ' One row each means the overwritten profile was replaced rather than duplicated, and
            ' the current profile kept its row.
            Assert.Equal(1, filas(otro))
            Assert.Equal(1, filas(actual))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Agrupados_Agregar_ConUnApostrofeEnLaContrasena_GuardaElAgrupado()
        ' A password with an apostrophe goes into the screen's SQL text with its quote doubled.
        UserInfo = Sesion.Nueva(Datos.Unico("A"), "Cla'ue.2024")
        Dim nombre As String = Datos.Unico("Agr")
        ' tipoAgrupado is set in the initializer, before Show loads the form.
        Dim frm As New frmAgrupados With {.tipoAgrupado = "BODYTYPE"}
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    frm.txtNombreAgrupado.Text = nombre
                    Dialogos.Pulsar(frm.BtnAgregar)
                End Sub)

            Assert.True(mensajes.Count = 0, String.Join(" | ", mensajes))
            ' The apostrophe password is passed as a parameter, so the row matches only if the
            ' stored PassUser kept its single quote.
            Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.usrTramosOnline WHERE IdUser = @p0 AND PassUser = @p1 AND Id = @p2", UserInfo.IdUser, UserInfo.PassUser, nombre).Rows.Count)
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
