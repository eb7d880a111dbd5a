Imports System.Reflection

''' <summary>The fleet map: frmMapas' Parque filters (UC_FiltrosParque) sent to the DalroVan routes, the counts on the map.</summary>
Public Class ParqueTests

    <Fact>
    Public Sub FiltrosParque_MapaPorProvincias_CuentaLosVehiculosQuePasanLosFiltros()
        Inicio.Usuario()
        Dim modelo As String = Datos.Unico("M")
        Dim red As String = Datos.Unico("Red")
        ' The lists the panel offers; every value but the new model may be there already.
        For Each filtro As String In {"Provincia|Madrid", "Provincia|Barcelona", "Año Parque|2020", "Canal|Particular", "Fuel|Diesel",
                                      "Gris/Propio|Gris", "Gris/Propio|Propio", "Transferido|No", "Transferido|Si"}
            Datos.Sql.Run("IF NOT EXISTS (SELECT 1 FROM DALROVAN.dbo.Filtros_Simmix WHERE Filtro = @p0 AND Items = @p1) " &
                          "INSERT INTO DALROVAN.dbo.Filtros_Simmix (Filtro, Items) VALUES (@p0, @p1)", filtro.Split("|"c)(0), filtro.Split("|"c)(1))
        Next
        Datos.Sql.Run("INSERT INTO DALROVAN.dbo.Filtros_Simmix (Filtro, Items) VALUES ('Modelo', @p0)", modelo)
        For Each v As String In {"28|Madrid|N|U", "28|Madrid|N|U", "28|Madrid|N|N", "08|Barcelona|N|U", "08|Barcelona|S|U"}
            Dim c() As String = v.Split("|"c)
            Datos.Sql.Run("INSERT INTO DALROVAN.dbo.PARQUE (PRV, PROVINCIA, CPOST, AAPRQ, MODELO, FUELTY, CANPRQ, TRF, COUSAD) " &
                          "VALUES (@p0, @p1, '28001', 2020, @p2, 'Diesel', 'Particular', @p3, @p4)", CInt(c(0)), c(1), modelo, c(2), c(3))
        Next
        ' The user's network (its name heads the map) and palettes (the ranges dialog).
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.Red, red)
        Dim colores As String = "#FFFFE0,#FFE0B0,#FFC080,#FFA050,#FF8030,#F06020,#D04010,#B02008,#900000"
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = @p0 AND Password = @p1", UserInfo.IdUser, UserInfo.PassUser)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.GIS_usrPaletas (IdUser, Password, Paleta_1, Paleta_2, Paleta_3, Paleta_Custom) VALUES (@p0, @p1, @p2, @p2, @p2, @p2)", UserInfo.IdUser, UserInfo.PassUser, colores)
        Dim idRed As String = UserInfo.idRed
        UserInfo.idRed = CStr(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", red).Rows(0)(0))

        Try
            ' The user closes the ranges dialog as it opens (the ranges it proposes).
            Using dialogos As New Dialogos(), rangos As New Timer With {.Interval = 200}, f As SIMMIX_MAP.frmMapas = Cubo.Predeterminado(Of SIMMIX_MAP.frmMapas)()
                AddHandler rangos.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Controls.OfType(Of ListaToTramos.UC_EdTramosMapa)().Any()).ToList().ForEach(Sub(x) x.Close())
                rangos.Start()
                f.Show()
                Pulsar(f.NavParque)
                Dim filtros As UC_FiltrosParque = f.UC_FiltrosParque1
                Dim limite As Date = Date.Now.AddSeconds(30)
                While Indice(filtros.CheckModelos, modelo) < 0 AndAlso Date.Now < limite
                    Application.DoEvents()
                End While
                ' Only the new model, not transferred, own stock ("Propio").
                filtros.btnSelectAllModelos.PerformClick()
                filtros.btnSelectAllTransferido.PerformClick()
                filtros.btnSelectAllGrisPropio.PerformClick()
                filtros.CheckModelos.SetItemChecked(Indice(filtros.CheckModelos, modelo), True)
                filtros.CheckTransferido.SetItemChecked(Indice(filtros.CheckTransferido, "No"), True)
                filtros.CheckGrisPropio.SetItemChecked(Indice(filtros.CheckGrisPropio, "Propio"), True)
                Pulsar(filtros.btnProvincias)

                Assert.Empty(dialogos.Textos)
                Dim capa = CType(f.MapCtrl.Layers.Item(NombreCapa.Provincias), DevExpress.XtraMap.VectorItemsLayer)
                Dim valores = capa.Data.Items.Where(Function(i) i.Attributes("Valor").Value IsNot Nothing AndAlso Not IsDBNull(i.Attributes("Valor").Value)).
                    ToDictionary(Function(i) CStr(i.Attributes("CODPROV").Value), Function(i) CDbl(i.Attributes("Valor").Value))
                Assert.Equal(2.0, valores("28"))
                Assert.Equal(1.0, valores("08"))
                Assert.Equal(2, valores.Count)
                ' Closed as the user does: the range editor is left to load the next map's palettes and data.
                f.Close()
            End Using
        Finally
            UserInfo.idRed = idRed
            Datos.Sql.Run("DELETE FROM DALROVAN.dbo.PARQUE WHERE MODELO = @p0", modelo)
            Datos.Sql.Run("DELETE FROM DALROVAN.dbo.Filtros_Simmix WHERE Items = @p0", modelo)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", red)
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = @p0 AND Password = @p1", UserInfo.IdUser, UserInfo.PassUser)
        End Try
    End Sub

    ''' <summary>A tile's click, as the user gives it.</summary>
    Private Shared Sub Pulsar(elemento As DevExpress.XtraBars.Navigation.NavElement)
        GetType(DevExpress.XtraBars.Navigation.NavElement).GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(elemento, Nothing)
    End Sub

    ''' <summary>The index of the list's item with that text, -1 while the list lacks it.</summary>
    Private Shared Function Indice(lista As DevExpress.XtraEditors.CheckedListBoxControl, texto As String) As Integer
        For i As Integer = 0 To lista.ItemCount - 1
            If lista.GetItemText(lista.Items(i)) = texto Then Return i
        Next
        Return -1
    End Function

End Class
