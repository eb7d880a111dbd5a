''' <summary>Invasions (frmInvasiones): the Pump In cube, generated from the sales and shown in frmInformesDev's pivot.</summary>
Public Class InvasionesTests

    <Fact>
    Public Sub PumpIn_SumaLasVentasDeCadaVendedorEnElTerritorioDentroYFuera()
        Inicio.Usuario()
        Dim zona As String = Datos.Unico("Z"), terr As String = Datos.Unico("T"), otro As String = Datos.Unico("O"), antiguo As String = Datos.Unico("A")
        Dim coche As String = Datos.Unico("P")
        ' Each sale refers to this vehicle, given a model row and segmentation 0.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, 'SEAT', 'Ibiza')", coche)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG) VALUES (@p0, 0)", coche)
        ' Provincia adds province 8 to the default list and to the user's own only when missing.
        Provincia()
        ' Each sale puts its date in both date columns, units in mmes and last year's in mmesa;
        ' the territory concession is "1|" plus terr, the selling one "2|" plus the seller, and
        ' each sale gets its own unique bastidor.
        Dim venta = Sub(dia As Integer, vende As String, propio As Integer, unidades As Integer, añoAnterior As Integer)
                        Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, mmesa, CP_VENTA, canal, region_territ, ZONA_TERRIT, conc_territ, pricarid, bastidor, " &
                                      "region_venta, zona_venta, conc_venta, propio, id_prov_venta, prov_venta, nmuni_venta) " &
                                      "VALUES (@p0, @p0, @p1, @p8, 8001, 'Canal', 'R', @p2, @p3, @p4, @p5, 'R', @p2, @p6, @p7, 8, 'Barcelona', 'Muni')",
                                      New Date(2011, 3, dia), unidades, zona, "1|" & terr, coche, Datos.Unico("B"), "2|" & vende, propio, añoAnterior)
                    End Sub
        venta(3, terr, 1, 4, 0)      ' the territory's own dealer sells inside it
        venta(5, otro, 0, 2, 0)      ' another dealer sells in it, twice
        venta(9, otro, 0, 3, 0)
        venta(9, antiguo, 0, 0, 6)   ' a dealer with last year's sales only: the cube keeps the positive months alone
        Dim idRed As String = UserInfo.idRed
        UserInfo.idRed = "0"      ' a user without a network: the selection screen names none
        ' The program's culture (frmPassCoberturas sets it on the thread of its screens): its dates are read day first.
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")

        Try
            ' The My.Forms instance is used, the one the program opens; Using disposes it when the
            ' block ends.
            Using dialogos As New Dialogos(), f As frmInvasiones = ZENVORIO.Tests.Cubo.Predeterminado(Of frmInvasiones)()
                f.Show()
                ' The period is a single month, the same at both ends.
                PumpIn(f, "2011", "Marzo", "2011", "Marzo")
            End Using

            ' Single requires exactly one viewer open after Pump In.
            Dim visor As Form = Application.OpenForms.Cast(Of Form)().Single(Function(x) TypeOf x Is frmInformesDev)
            Dim cubo = GenerarCubosDev.Pgrid
            ' FindForm walks up the parents, so the shared grid must be placed somewhere inside
            ' that viewer.
            Assert.Same(visor, cubo.FindForm())
            Dim mmes = cubo.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField)().Single(Function(c) c.Caption = "Vtas.")
            ' Column "Dentro" with a row path of zone, territory and seller, here the territory
            ' itself: its own dealer sells 4 inside.
            Assert.Equal(4L, CLng(cubo.GetCellValue({"Dentro"}, {zona, terr, terr}, mmes)))
            ' The other dealer's two sales, 2 and 3, add up to 5 under "Fuera".
            Assert.Equal(5L, CLng(cubo.GetCellValue({"Fuera"}, {zona, terr, otro}, mmes)))
            ' The other dealer has no "Dentro" cell, so GetCellValue returns Nothing.
            Assert.Null(cubo.GetCellValue({"Dentro"}, {zona, terr, otro}, mmes))
            ' The dealer with only mmesa 6 and mmes 0 has no row at all.
            Assert.Null(cubo.GetCellValue({}, {zona, terr, antiguo}, mmes))
            ' The territory's total over all columns is 4 + 5 = 9.
            Assert.Equal(9L, CLng(cubo.GetCellValue({}, {zona, terr}, mmes)))
            ' Closed here because the viewer outlives the Using block.
            visor.Close()
        Finally
            UserInfo.idRed = idRed
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Fact>
    Public Sub PumpIn_Avisa_SiLasFechasSeCruzanOLasFilasPasanDelMaximo()
        Inicio.Usuario()
        Dim coche As String = Datos.Unico("P")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, 'SEAT', 'Ibiza')", coche)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG) VALUES (@p0, 0)", coche)
        Provincia()
        For dia As Integer = 1 To 2
            ' Two sales, on days 1 and 2 of one month, each of 1 unit.
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, mmesa, conc_territ, pricarid, conc_venta, propio, id_prov_venta) VALUES (@p0, @p0, 1, 0, '1|T', @p1, '2|V', 1, 8)", New Date(2012, 4, dia), coche)
        Next
        Dim idRed As String = UserInfo.idRed, maximo As Integer = UserInfo.MaxReg
        UserInfo.idRed = "0"
        ' A maximum of 1 row, which the two sales exceed.
        UserInfo.MaxReg = 1
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")

        Try
            Using dialogos As New Dialogos(), f As frmInvasiones = ZENVORIO.Tests.Cubo.Predeterminado(Of frmInvasiones)()
                f.Show()
                ' The from month comes after the to month, so the date check's message is
                ' expected.
                PumpIn(f, "2012", "Mayo", "2012", "Abril")
                Assert.Contains("Compruebe que la fecha final es mayor o igual que la fecha inicial", dialogos.Textos)
                ' Same month at both ends: the dates pass and the two rows exceed the maximum of
                ' 1.
                PumpIn(f, "2012", "Abril", "2012", "Abril")
                ' Only the start and end of the message are fixed; the row count between them is
                ' not checked.
                Assert.Contains(dialogos.Textos, Function(t) t.StartsWith("La consulta realizada tiene ") AndAlso t.EndsWith(" registros y el número máximo son 1."))
            End Using
        Finally
            ' Past the maximum the viewer still opens (InformePumpIn stops only on 0 rows), with the cube generated before.
            For Each visor As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is frmInformesDev).ToList()
                ' ToList copies the open forms first, because closing one changes
                ' Application.OpenForms.
                visor.Close()
            Next
            UserInfo.idRed = idRed
            UserInfo.MaxReg = maximo
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Fact>
    Public Sub PumpIn_DosInformes_ElSegundoSeVeEnSuPropiaPestaña()
        Inicio.Usuario()
        Dim zona As String = Datos.Unico("Z"), terr As String = Datos.Unico("T"), coche As String = Datos.Unico("P")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO) VALUES (@p0, 'SEAT', 'Ibiza')", coche)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG) VALUES (@p0, 0)", coche)
        Provincia()
        ' The territory's own dealer sells 4 units in March 2014 and 3 in April.
        For Each venta In {New With {.mes = 3, .unidades = 4}, New With {.mes = 4, .unidades = 3}}
            ' Each sale has propio 1 and the same concession (@p3) as territory and seller, so all
            ' its units are the territory's own.
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, mmesa, CP_VENTA, canal, region_territ, ZONA_TERRIT, conc_territ, pricarid, bastidor, " &
                          "region_venta, zona_venta, conc_venta, propio, id_prov_venta, prov_venta, nmuni_venta) " &
                          "VALUES (@p0, @p0, @p1, 0, 8001, 'Canal', 'R', @p2, @p3, @p4, @p5, 'R', @p2, @p3, 1, 8, 'Barcelona', 'Muni')",
                          New Date(2014, venta.mes, 10), venta.unidades, zona, "1|" & terr, coche, Datos.Unico("B"))
        Next
        Dim idRed As String = UserInfo.idRed
        UserInfo.idRed = "0"
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")

        Try
            Using dialogos As New Dialogos(), f As frmInvasiones = ZENVORIO.Tests.Cubo.Predeterminado(Of frmInvasiones)()
                f.Show()
                PumpIn(f, "2014", "Marzo", "2014", "Marzo")
                ' The second Pump In runs on the same form while the first viewer is still open.
                PumpIn(f, "2014", "Abril", "2014", "Abril")
                Assert.Empty(dialogos.Textos)
            End Using

            ' The second report's tab is the selected one and holds the April cube; the first tab keeps March's.
            Dim visor = Application.OpenForms.OfType(Of frmInformesDev)().Single()
            Dim pestañas = visor.XtraTab.TabPages.ToList()
            ' total takes a tab's first control as its pivot and reads the Vtas. total for zone
            ' and territory over all columns.
            Dim total = Function(pestaña As DevExpress.XtraTab.XtraTabPage)
                            Dim cubo = CType(pestaña.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
                            Return CLng(cubo.GetCellValue({}, {zona, terr}, cubo.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField)().Single(Function(c) c.Caption = "Vtas.")))
                        End Function
            Assert.Same(pestañas.Last(), visor.XtraTab.SelectedTabPage)
            ' GenerarCubosDev.Pgrid points at the second report's pivot, not the first.
            Assert.Same(GenerarCubosDev.Pgrid, pestañas.Last().Controls(0))
            ' The second month gives 3 units; the tab before it keeps the first month's 4.
            Assert.Equal(3L, total(pestañas.Last()))
            Assert.Equal(4L, total(pestañas(pestañas.Count - 2)))
            visor.Close()
        Finally
            UserInfo.idRed = idRed
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
    End Sub

    <Fact>
    Public Sub Region_AlElegirla_ListaSusProvincias()
        Inicio.Usuario()
        Provincia()
        ' A network of the user's company with a region holding Barcelona (8).
        Dim nombre As String = Datos.Unico("R")
        ' RedConRegion creates the network and its region 01 under the unique name.
        Dim red As Integer = RedConRegion(nombre)
        ' Region 1 of that network holds province 8.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Idr_idp_Redes_7 (ID_RED, EMPRESA, IDREGION, IDPROV) VALUES (@p0, @p1, 1, 8)", red, UserInfo.Red)
        Dim idRed As String = UserInfo.idRed
        ' The user now works in that network.
        UserInfo.idRed = CStr(red)

        Try
            Using dialogos As New Dialogos(), f As frmInvasiones = ZENVORIO.Tests.Cubo.Predeterminado(Of frmInvasiones)()
                f.Show()
                Dim regiones = Inicio.Control(Of DevExpress.XtraEditors.ListBoxControl)(f, "Dev_LstRegiones")
                ' Regions are listed as a two-digit code, " | " and the name, so region 1 appears
                ' as "01 | " plus the name.
                regiones.SetSelected(regiones.FindString("01 | " & nombre), True)
                ' The MouseUp handler is invoked with the list as sender and no event args, as a
                ' user's click would reach it.
                GetType(frmInvasiones).GetMethod("Dev_LstRegiones_MouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {regiones, Nothing})

                Dim provincias = Inicio.Control(Of DevExpress.XtraEditors.ListBoxControl)(f, "Dev_LstProvincia")
                ' The province list must then hold only province 8, in the same code-and-name
                ' form.
                Assert.Equal({"08 | Barcelona"}, Enumerable.Range(0, provincias.ItemCount).Select(Function(i) CStr(provincias.GetItem(i))))
                Assert.Empty(dialogos.Textos)
            End Using
        Finally
            UserInfo.idRed = idRed
        End Try
    End Sub

    <Fact>
    Public Sub Region_Elegida_ComprobarRegionesSeleccionDiceQueHay()
        Inicio.Usuario()
        Dim nombre As String = Datos.Unico("R")
        Dim red As Integer = RedConRegion(nombre)
        Dim idRed As String = UserInfo.idRed
        UserInfo.idRed = CStr(red)

        Try
            Using dialogos As New Dialogos(), f As frmInvasiones = ZENVORIO.Tests.Cubo.Predeterminado(Of frmInvasiones)()
                f.Show()
                Dim regiones = Inicio.Control(Of DevExpress.XtraEditors.ListBoxControl)(f, "Dev_LstRegiones")
                regiones.SetSelected(regiones.FindString("01 | " & nombre), True)
                ' With one region selected, ComprobarRegionesSeleccion must return True.
                Assert.True(CBool(GetType(frmInvasiones).GetMethod("ComprobarRegionesSeleccion", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)))
            End Using
        Finally
            UserInfo.idRed = idRed
        End Try
    End Sub

    <Fact>
    Public Sub Cubo_UnaDimensionDelCuboVertical_VaALaListaVertical()
        ' The cube's layout strings are shared by every cube: put back as they were.
        Dim antes() As String = {VarCubo.VarCuboV, VarCubo.VarCuboH, VarCubo.VarCuboF, VarCubo.VarCuboM}
        Try
            Using f As New frmInvasiones()
                ' "Marca" goes into the vertical panel and "Provincia" into the horizontal one.
                f.IC.CrearItemDentroGrupo(InicioCubo.Panel.CuboVertical, 0, 1, 0, "Marca")
                f.IC.CrearItemDentroGrupo(InicioCubo.Panel.CuboHorizontal, 0, 2, 0, "Provincia")
                ' ComprobarCubo writes the layout into the shared VarCubo strings, which outlive
                ' the form and are read after End Using.
                f.ComprobarCubo()
            End Using
            ' Each dimension comes back wrapped in single quotes.
            Assert.Equal("'Marca'", VarCubo.VarCuboV)
            Assert.Equal("'Provincia'", VarCubo.VarCuboH)
        Finally
            VarCubo.VarCuboV = antes(0) : VarCubo.VarCuboH = antes(1) : VarCubo.VarCuboF = antes(2) : VarCubo.VarCuboM = antes(3)
        End Try
    End Sub

    ''' <summary>A network of the user's company with region 01, both under the given name; the network's id is returned.</summary>
    Private Shared Function RedConRegion(nombre As String) As Integer
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.Red, nombre)
        ' The name is unique, so the first row read is the network just inserted.
        Dim red As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombre).Rows(0)(0))
        ' The region takes id 1 and the network's name.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_Redes_7 (ID_RED, EMPRESA, IDREGION, NOMBRE) VALUES (@p0, @p1, 1, @p2)", red, UserInfo.Red, nombre)
        Return red
    End Function

    ''' <summary>The user's clicks on a year and a month in each of the four time lists (a year's click refills its months), then on the Pump In tile.</summary>
    Private Shared Sub PumpIn(f As frmInvasiones, añoDesde As String, mesDesde As String, añoHasta As String, mesHasta As String)
        ' The lists go year before month, so a year's refill of its months happens before the
        ' month is picked.
        For Each lista In {New With {.n = "Dev_LstAñoDesde", .v = añoDesde}, New With {.n = "Dev_LstMesDesde", .v = mesDesde},
                           New With {.n = "Dev_LstAñoHasta", .v = añoHasta}, New With {.n = "Dev_LstMesHasta", .v = mesHasta}}
            Dim l = Inicio.Control(Of DevExpress.XtraEditors.ListBoxControl)(f, lista.n)
            For i As Integer = 0 To l.ItemCount - 1
                ' Only the item matching the wanted text ends selected; with no match the list has
                ' no selection.
                l.SetSelected(i, CStr(l.GetItem(i)) = lista.v)
            Next
            ' Each list's MouseUp handler is invoked by reflection, as the user's click would run
            ' it.
            GetType(frmInvasiones).GetMethod(lista.n & "_MouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {l, Nothing})
        Next
        ' GenerarPumpIn is read by reflection whether public or not.
        Dim pumpIn As Object = GetType(frmInvasiones).GetProperty("GenerarPumpIn", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f)
        ' RaiseClick, a non-public NavElement method, runs the tile's click.
        GetType(DevExpress.XtraBars.Navigation.NavElement).GetMethod("RaiseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(pumpIn, Nothing)
    End Sub

    ''' <summary>The sales' province (8) among the user's provinces, which the cube filters on when they are listed; once, as the cube joins them.</summary>
End Class
