''' <summary>The network analysis' selection (frmSeleccionRedSimulacion): the brand's default regions (OPCIONES_DESARROLLO_RED).</summary>
Public Class SeleccionRedTests

    <Fact>
    Public Sub RegionesPorDefectoDeLaMarca_QuedanSeleccionadasAlElegirLaRed()
        Inicio.Usuario()
        Dim empresa As String = UserInfo.Empresa, nombreRed As String = Datos.Unico("Red"), cp As Integer = New Random().Next(60000, 89990)
        Dim segPropia As Boolean = Datos.Sql.Tabla("SELECT SEG_ID FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0", empresa).Rows.Count = 0
        If segPropia Then Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SegmentacionOficial_Empresa (empresa, SEG_ID) VALUES (@p0, 1)", empresa)
        Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, CP_VENTA) VALUES (@p0, @p0, 1, @p1)", New Date(Today.Year, Today.Month, 1).AddMonths(-1), cp)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombreRed)
        Dim red As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombreRed).Rows(0)(0))
        Dim seleccion As String()
        Try
            For Each region In {New With {.id = 1, .nombre = "Norte"}, New With {.id = 2, .nombre = "Sur"}}
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_Redes_7 (ID_RED, EMPRESA, IDREGION, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", red, empresa, region.id, region.nombre)
            Next
            ' The brand's default: the South region only, private buyers only.
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.OPCIONES_DESARROLLO_RED (empresa, REGION_DEF, MERCADO_DEPURADO_DEF) VALUES (@p0, '02 | Sur', '''P | Particular Uso Privado''')", UserInfo.nombreMarca)

            Using dialogos As New Dialogos()
                Dim sel As frmSeleccionRedSimulacion = ZENVORIO.My.MyProject.Forms.frmSeleccionRedSimulacion
                sel.Show()
                sel.cmbRedes.SelectedIndex = sel.cmbRedes.Properties.Items.IndexOf(nombreRed)
                seleccion = sel.Dev_LstRegiones.SelectedItems.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()
                Assert.Equal("'P | Particular Uso Privado'", sel.mercadoDepuradoMarca)
                sel.Close()
            End Using
        Finally
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.OPCIONES_DESARROLLO_RED WHERE empresa = @p0", UserInfo.nombreMarca)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Region_Redes_7 WHERE ID_RED = @p0", red)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Redes_7 WHERE ID_RED = @p0", red)
            Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.Asignacion_Ventas WHERE CP_VENTA = @p0", cp)
            If segPropia Then Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0 AND SEG_ID = 1", empresa)
        End Try

        Assert.Equal({"02 | Sur"}, seleccion)
    End Sub

End Class
