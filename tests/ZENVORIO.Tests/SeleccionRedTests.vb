''' <summary>The network analysis' selection (frmSeleccionRedSimulacion): the brand's default regions (OPCIONES_DESARROLLO_RED).</summary>
Public Class SeleccionRedTests

    <Fact>
    Public Sub RegionesPorDefectoDeLaMarca_QuedanSeleccionadasAlElegirLaRed()
        Inicio.Usuario()
        ' A random postal code marks this run's sale, so Finally deletes it by CP_VENTA.
        Dim empresa As String = UserInfo.Empresa, nombreRed As String = Datos.Unico("Red"), cp As Integer = New Random().Next(60000, 89990)
        ' segPropia is true only when the company had no official segmentation. Only then is one
        ' inserted, and later removed.
        Dim segPropia As Boolean = Datos.Sql.Tabla("SELECT SEG_ID FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0", empresa).Rows.Count = 0
        If segPropia Then Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SegmentacionOficial_Empresa (empresa, SEG_ID) VALUES (@p0, 1)", empresa)
        ' Dated the first day of the previous month, for example 1 February when the test runs in
        ' March.
        Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, CP_VENTA) VALUES (@p0, @p0, 1, @p1)", New Date(Today.Year, Today.Month, 1).AddMonths(-1), cp)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombreRed)
        ' Read back by the unique name, since the insert returns no id.
        Dim red As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombreRed).Rows(0)(0))
        Dim seleccion As String()
        Try
            ' Two regions, so the brand default has to choose: only 2 "Sur" is expected selected.
            For Each region In {New With {.id = 1, .nombre = "Norte"}, New With {.id = 2, .nombre = "Sur"}}
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_Redes_7 (ID_RED, EMPRESA, IDREGION, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", red, empresa, region.id, region.nombre)
            Next
            ' The brand's default: the South region only, private buyers only.
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.OPCIONES_DESARROLLO_RED (empresa, REGION_DEF, MERCADO_DEPURADO_DEF) VALUES (@p0, '02 | Sur', '''P | Particular Uso Privado''')", UserInfo.nombreMarca)

            Using dialogos As New Dialogos()
                Dim sel As frmSeleccionRedSimulacion = ZENVORIO.My.MyProject.Forms.frmSeleccionRedSimulacion
                sel.Show()
                ' Choosing the network in the combo makes the form fill and preselect the regions.
                sel.cmbRedes.SelectedIndex = sel.cmbRedes.Properties.Items.IndexOf(nombreRed)
                ' Captured before closing, and checked only after cleanup.
                seleccion = sel.Dev_LstRegiones.SelectedItems.Cast(Of Object)().Select(Function(i) CStr(i)).ToArray()
                ' The SQL literal '''P | Particular Uso Privado''' stores the text with its single
                ' quotes, and the form keeps them.
                Assert.Equal("'P | Particular Uso Privado'", sel.mercadoDepuradoMarca)
                sel.Close()
            End Using
        Finally
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.OPCIONES_DESARROLLO_RED WHERE empresa = @p0", UserInfo.nombreMarca)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Region_Redes_7 WHERE ID_RED = @p0", red)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Redes_7 WHERE ID_RED = @p0", red)
            ' Only this run's sale matches the random postal code.
            Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.Asignacion_Ventas WHERE CP_VENTA = @p0", cp)
            If segPropia Then Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = @p0 AND SEG_ID = 1", empresa)
        End Try

        Assert.Equal({"02 | Sur"}, seleccion)
    End Sub

    <Fact>
    Public Sub Simulacion_PotencialDeUnOrigen_EsSuHuecoConLaCuotaYEficienciaIntroducidas()
        Inicio.Usuario()
        ' destino = origen + 1 gives two distinct adjacent codes, and the range keeps both within
        ' five digits.
        Dim usuario As String = UserInfo.IdUser, nombreRed As String = Datos.Unico("Red"), origen As Integer = New Random().Next(60000, 89990), destino As Integer = origen + 1
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombreRed)
        Dim red As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombreRed).Rows(0)(0))
        Dim potencial As DataTable
        Try
            ' The simulated network's postal code (Barcelona), 40 minutes from its nearest point of sale and 10 from the origin.
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_Redes_7 (ID_RED, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 1, 1, 8, 'Muni', @p2, 1, 100, 1)", red, UserInfo.Empresa, destino)
            ' Both rows point at origen as CP_CONCE: destino at 40 minutes and origen itself at 0.
            ' The codes are passed as text, as PV_Simulacion is later queried.
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.DistanciaPV_Tramos (ID_USUARIO, seleccion, CODPOS, CP_CONCE, tiempo) VALUES (@p0, 'Simulacion', @p1, @p2, 40), (@p0, 'Simulacion', @p2, @p2, 0)", usuario, CStr(destino), CStr(origen))
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.RUTAS_CP (CP_START, CP_END, TIEMPO) VALUES (@p0, @p1, 10)", origen, destino)
            ' The origin sells 100 of a potential of 1000; the efficient class of the 10-minute band has efficiency 1.
            Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.VENTAS_POR_CLASE_PV WHERE ID_USUARIO = @p0", usuario)
            ' After the delete above, this is the user's only class row; its distance of 10
            ' matches the RUTAS_CP time.
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.VENTAS_POR_CLASE_PV (ID_USUARIO, seleccion, Distancia, Eficiencia, clase) VALUES (@p0, 'Base', 10, 1, 1)", usuario)
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.CP_Ventas_potencial_cuotas (ID_USUARIO, tiempo_min, nmuni, CODPOS, VtasPropias, PotTotales) VALUES (@p0, 0, 'Muni', @p1, 100, 1000)", usuario, origen)

            ' A new instance disposed by Using, with fields set directly instead of read from the
            ' screen.
            Using sel As New frmSeleccionRedSimulacion()
                sel.id_redSim = red
                sel.marketShare = 24
                sel.txtEficiencia.Text = "80"
                sel.chkPermitirInvasiones.Checked = True
                sel.chkPermitirInvasionesConcesiones.Checked = True
                ' calculaPV_Simulacion is non-public, so it is invoked by reflection with destino
                ' as text and 30.
                GetType(frmSeleccionRedSimulacion).GetMethod("calculaPV_Simulacion", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sel, {CStr(destino), 30})
            End Using
            ' Read before Finally removes the inputs; PV_Simulacion itself is not cleaned here.
            potencial = Datos.Sql.Tabla("SELECT cp_venta, potencial FROM Ventas_SEA.dbo.PV_Simulacion WHERE ID_USUARIO = @p0 AND codpos = @p1", usuario, CStr(destino))
        Finally
            Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.CP_Ventas_potencial_cuotas WHERE ID_USUARIO = @p0 AND CODPOS = @p1", usuario, origen)
            Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.VENTAS_POR_CLASE_PV WHERE ID_USUARIO = @p0", usuario)
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.RUTAS_CP WHERE CP_START = @p0", origen)
            Datos.Sql.Run("DELETE FROM Ventas_SEA.dbo.DistanciaPV_Tramos WHERE ID_USUARIO = @p0 AND CODPOS IN (@p1, @p2)", usuario, CStr(destino), CStr(origen))
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Red_Redes_7 WHERE ID_RED = @p0", red)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Redes_7 WHERE ID_RED = @p0", red)
        End Try

        ' Market share 24% and efficiency 80%: 1000 * 24 / 100 * 1 * 80 / 100 - 100 = 92 more sales from the origin.
        Assert.Equal({origen}, potencial.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("cp_venta"))))
        ' Rounding to 6 places absorbs floating-point error in 1000 × 0.24 × 1 × 0.8 − 100.
        Assert.Equal(92.0, Math.Round(CDbl(potencial.Rows(0)("potencial")), 6))
    End Sub

End Class
