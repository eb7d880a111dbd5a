Imports System.Reflection

''' <summary>Network maintenance (frmRed5) on the user's working copy of the network (Arma_7, Zona_7).</summary>
Public Class RedTests

    ''' <summary>A tile of the screen's menu clicked as the user does.</summary>
    Private Shared Sub Pulsar(tile As DevExpress.XtraBars.Navigation.NavElement)
        ' RaiseClick is not public on the navigation element, so reflection looks it up on the
        ' element's runtime type with Instance and NonPublic flags. Invoking it with no arguments
        ' runs the element's click handlers just as a user's tap would.
        tile.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tile, Nothing)
    End Sub

    ''' <summary>A network downloaded for maintenance, with one area manager, one region and one province (Barcelona, Inicio.Provincia).</summary>
    Private Shared Function RedEnMantenimiento() As Integer
        ' The inserts below read UserInfo.IdUnico and UserInfo.Red, so the user is set up before
        ' any of them runs.
        Inicio.Usuario()
        ' An area manager number no earlier run of the working copy holds.
        Dim idArma As Integer = CInt(Datos.Sql.Tabla("SELECT ISNULL(MAX(IDARMA), 99) + 1 FROM galvalia_2012.dbo.Arma_7 WHERE IDUNICO = @p0", UserInfo.IdUnico).Rows(0)(0))
        ' Marks a network as downloaded for this user. ID_USER takes IdUnico, and the time comes
        ' from the database server's GETDATE(), not the test machine's clock.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_Mantenimiento (ID_USER, NOMBRE_RED, NOMBRE_EMPRESA, FECHA_DESCARGA) VALUES (@p0, 'Red', @p1, GETDATE())", UserInfo.IdUnico, UserInfo.Red)
        ' The list of area managers shows each row as "id | name", and the tests build that
        ' caption from this row. With idArma = 100, Clic looks for a row ending in "100 | AM de
        ' prueba".
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, 'AM de prueba')", UserInfo.Red, UserInfo.IdUnico, idArma)
        ' Region 1 is fixed here. Region() below adds regions with random ids, so a test can pick
        ' its own region without touching this one.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_7 (EMPRESA, IDUNICO, IDREGION, NOMBRE) VALUES (@p0, @p1, 1, 'Región')", UserInfo.Red, UserInfo.IdUnico)
        ' The province the summary names. Later clicks on "Barcelona" and the rows inserted with
        ' IDPROV 8 rely on it.
        Provincia()
        ' The id is one above the highest one this IdUnico already holds. With no rows, ISNULL
        ' gives 99 + 1 = 100; with a highest id of 104 it gives 105. Callers use it to build the
        ' list caption and the IDARMA values they expect.
        Return idArma
    End Function

    ''' <summary>The row ending in that name clicked in a list of the tree (its left MouseUp fills the level below, its right one opens the menu of moves).</summary>
    Private Shared Sub Clic(lista As DevExpress.XtraEditors.ListBoxControl, nombre As String, Optional boton As MouseButtons = MouseButtons.Left)
        ' EndsWith lets callers pass only the name, or the tail " | name", instead of the whole
        ' "id | name" text. FindIndex takes the first match, so a name that ends another row's
        ' text earlier in the list would select that row instead.
        Dim fila As Integer = lista.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().EndsWith(nombre))
        ' A missing row fails here with a plain assertion, before SetSelected gets an index of -1.
        Assert.True(fila >= 0)
        ' The row is selected before the event is raised, so the selection already holds it when
        ' MouseUp runs. The click position (5, 5) is the same for every row and does not point at
        ' the chosen one.
        lista.SetSelected(fila, True)
        ' OnMouseUp is protected, so reflection raises it. The arguments are the given button, one
        ' click, position (5, 5) and a wheel delta of 0.
        lista.GetType().GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lista, {New MouseEventArgs(boton, 1, 5, 5, 0)})
    End Sub

    ''' <summary>The dealership clicked in the maintenance tree: its area manager, its zone, then the dealership.</summary>
    Private Shared Sub ElegirConcesion(f As SIMMIX_RED.frmRed5, idArma As Integer, nombreZona As String, nombreConcesion As String)
        ' The order is fixed because each left click fills the list the next click searches.
        ' Clicking a zone before its area manager would find no rows, and Clic's assertion would
        ' fail.
        Clic(f.Dev_lstMantAM, idArma & " | AM de prueba")
        Clic(f.Dev_lstMantZonas, nombreZona)
        Clic(f.Dev_lstMantConcesiones, nombreConcesion)
    End Sub

    ''' <summary>A zone 5 of the area manager.</summary>
    Private Shared Sub Zona(idArma As Integer, nombreZona As String)
        ' The zone id is always 5. ZonaConConcesion, the edit form's prefilled "5" and the IDZONA
        ' = 5 checks all depend on that number.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, NOMBRE) VALUES (@p0, @p1, @p2, 5, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, nombreZona)
    End Sub

    ''' <summary>A zone 5 of the area manager with dealership 12 (and its point of sale 12) holding one postal code.</summary>
    Private Shared Sub ZonaConConcesion(idArma As Integer, nombreZona As String, nombreConcesion As String, cp As Integer)
        ' The zone comes first so the dealership, point of sale and territory rows below can point
        ' at zone 5 of this area manager.
        Zona(idArma, nombreZona)
        ' Dealership 12 gets code C12, an address, a phone number, and longitude 2.1 with latitude
        ' 41.4. The Aceptar edit test expects these coordinates to survive "Actualizar posición".
        ' CP is stored as text here.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, NOMBRE, DIRECCION, MUNICIPIO, CP, PROVINCIA, TLFNO, CODCONCESION, OPEN_POINT, LONGITUD, LATITUD) VALUES (@p0, @p1, @p2, 5, 12, @p3, 'Calle Mayor 1', 'Municipio', @p4, 'Barcelona', '930000000', 'C12', 0, 2.1, 41.4)", UserInfo.Red, UserInfo.IdUnico, idArma, nombreConcesion, cp.ToString())
        ' The point of sale takes the dealership's name and code. The split test can therefore
        ' find the dealership's name in the PUNTOVENTA column.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE, CP, PROVINCIA, CODPV) VALUES (@p0, @p1, @p2, 5, 12, 12, @p3, @p4, 'Barcelona', 'C12')", UserInfo.Red, UserInfo.IdUnico, idArma, nombreConcesion, cp.ToString())
        ' The territory row ties the postal code in province 8 to area manager idArma, zone 5,
        ' dealership 12 and point of sale 12, with a split of 100. Here CPOST is passed as an
        ' Integer, while the tables above got text.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 5, 12, 8, 'Municipio', @p2, 12, 100, @p3)", UserInfo.IdUnico, UserInfo.Red, cp, idArma)
    End Sub

    ''' <summary>A region of this run with Barcelona (8) in it; its id is returned.</summary>
    Private Shared Function Region(nombreRegion As String) As Integer
        ' Random.Next excludes its upper bound, so the id falls in 1000 to 99998, well clear of
        ' the fixed region 1 of RedEnMantenimiento.
        Dim idRegion As Integer = New Random().Next(1000, 99999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Region_7 (EMPRESA, IDUNICO, IDREGION, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", UserInfo.Red, UserInfo.IdUnico, idRegion, nombreRegion)
        ' Links the new region to province 8. Without this row the region would hold no province
        ' to edit or split.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Idr_idp_7 (IDUNICO, EMPRESA, IDREGION, IDPROV) VALUES (@p0, @p1, @p2, 8)", UserInfo.IdUnico, UserInfo.Red, idRegion)
        ' EditarRegion queries Idr_idp_7 by this id. Region_MostrarSplit only needs the region to
        ' exist and ignores the id.
        Return idRegion
    End Function

    ''' <summary>
    ''' The pvSplitTerr2 tile opens a separate frmSplitTerr window. A click on Barcelona there fills
    ''' gvGrid, and the test then checks how its columns are set up and that the seeded point of
    ''' sale is listed.
    ''' </summary>
    <Fact>
    Public Sub SplitTerritorio_ClicEnLaProvincia_LlenaLaRejillaConSusPuntosDeVentaYLaColumnaCheck()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreConcesion As String = Datos.Unico("Concesion")
        ' Only the dealership's name is checked later, so the postal code is any random number
        ' from 10000 to 52998.
        ZonaConConcesion(idArma, Datos.Unico("Zona"), nombreConcesion, New Random().Next(10000, 52999))

        ' Every assertion on dialogos.Textos in these tests reads the texts Dialogos gathered
        ' while its Using block ran.
        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Pulsar(f.pvSplitTerr2)
            ' Single fails if the tile opened no split window or more than one. The window is not
            ' inside the Using, so the Try/Finally closes it even when an assertion fails.
            Dim split As SIMMIX_RED.frmSplitTerr = Application.OpenForms.OfType(Of SIMMIX_RED.frmSplitTerr)().Single()
            Try
                Clic(split.Dev_lstProvincias, "Barcelona")
                Assert.Empty(dialogos.Textos)
                ' The columns of the table with Check, as the screen sets them: only Check ticks, the ids stay hidden.
                Dim check = split.gvGrid.Columns("Check")
                ' A check-edit repository item is what makes the Check column draw and accept
                ' ticks instead of plain values.
                Assert.IsType(Of DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)(check.ColumnEdit)
                Assert.True(check.OptionsColumn.AllowEdit)
                Assert.False(split.gvGrid.Columns("PUNTOVENTA").OptionsColumn.AllowEdit)
                Assert.False(split.gvGrid.Columns("IDPV").Visible)
                ' Reads PUNTOVENTA for handles 0 to RowCount - 1. In an ungrouped view, these
                ' handles are the visible rows in order.
                Dim filas = Enumerable.Range(0, split.gvGrid.RowCount).Select(Function(i) CStr(split.gvGrid.GetRowCellValue(i, "PUNTOVENTA"))).ToList()
                Assert.Contains(nombreConcesion, filas)
            Finally
                split.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Selecting the area manager and pressing zonasInsertar2 opens the zone editor with that
    ''' manager's id filled in. The user types zone 7 and a name, and Aceptar writes the zone into
    ''' Zona_7.
    ''' </summary>
    <Fact>
    Public Sub InsertarZona_BajoElAreaManagerElegido_LaGuardaEnLaCopiaDeTrabajo()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Clic(f.Dev_lstMantAM, idArma & " | AM de prueba")
            Pulsar(f.zonasInsertar2)
            ' Shows the editor took its area manager from the row selected in the tree, not from
            ' anything the user typed.
            Assert.Equal(idArma.ToString(), f.txtMantZonaAM.Text)
            f.txtMantZonaN.Text = "7"
            f.txtMantZonaNombre.Text = nombreZona
            f.btnMantZonaAceptar.PerformClick()
            Assert.Empty(dialogos.Textos)
        End Using

        ' Filtering by IdUnico, idArma and the unique name leaves exactly one row. A second row
        ' would mean the zone was saved twice.
        Dim zona = Datos.Sql.Tabla("SELECT IDZONA, EMPRESA FROM galvalia_2012.dbo.Zona_7 WHERE IDUNICO = @p0 AND IDARMA = @p1 AND NOMBRE = @p2", UserInfo.IdUnico, idArma, nombreZona)
        Assert.Equal(1, zona.Rows.Count)
        Assert.Equal(7, CInt(zona.Rows(0)("IDZONA")))
        ' EMPRESA must be the user's company, the same value RedEnMantenimiento wrote into Arma_7.
        Assert.Equal(UserInfo.Red, CStr(zona.Rows(0)("EMPRESA")))
    End Sub

    ''' <summary>
    ''' Zone 5 owns one postal code through a Red_7 row. Deleting the zone must remove its Zona_7
    ''' row and keep the postal code as unassigned territory under area manager 99, zone 99 and
    ''' dealership 999.
    ''' </summary>
    <Fact>
    Public Sub BorrarZona_SuTerritorioPasaALaZona99()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim cp As Integer = New Random().Next(10000, 52999)
        Zona(idArma, nombreZona)
        ' The territory points at dealership 1 and point of sale 1, which have no rows of their
        ' own. Only the zone row exists for this test.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 5, 1, 8, 'Municipio', @p2, 1, 100, @p3)", UserInfo.IdUnico, UserInfo.Red, cp, idArma)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Clic(f.Dev_lstMantAM, idArma & " | AM de prueba")
            ' The leading " | " makes EndsWith match the whole name column. For "5 | ZonaX", a
            ' zone whose name only ends in "ZonaX" cannot match.
            Clic(f.Dev_lstMantZonas, " | " & nombreZona)
            Pulsar(f.zonasBorrar2)
            ' Contains rather than Empty: deleting a zone shows at least one message, and one of
            ' them must name the unassigned zone.
            Assert.Contains(dialogos.Textos, Function(t) t.Contains("'99 - Sin Terr. Asignado'"))
        End Using

        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Zona_7 WHERE IDUNICO = @p0 AND NOMBRE = @p1", UserInfo.IdUnico, nombreZona).Rows.Count)
        ' One row with the same postal code must remain. The territory is moved, not deleted.
        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION FROM galvalia_2012.dbo.Red_7 WHERE IDUNICO = @p0 AND CPOST = @p1", UserInfo.IdUnico, cp)
        Assert.Equal(1, territorio.Rows.Count)
        ' The area manager moves to 99 as well, not only the zone.
        Assert.Equal(99, CInt(territorio.Rows(0)("IDARMA")))
        Assert.Equal(99, CInt(territorio.Rows(0)("IDZONA")))
        Assert.Equal(999, CInt(territorio.Rows(0)("IDCONCESION")))
    End Sub

    ''' <summary>
    ''' The Publicar tile and its "Crear nueva" item open frmGuardarRed. The timer fills in the
    ''' dialog, and the test checks that a new Redes_7 row and its Red_Redes_7 territory were
    ''' written under the new ID_RED.
    ''' </summary>
    <Fact>
    Public Sub PublicarRed_CrearNueva_GuardaLaCopiaDeTrabajoComoRed()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreRed As String = Datos.Unico("Red")
        Dim cp As Integer = New Random().Next(10000, 52999)
        ' An existing network in folder "Carpeta" under the same company. The dialog is then given
        ' that same folder name with "new folder" checked.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE, CARPETA, VISIBLE) VALUES (@p0, @p1, 'Carpeta', 1)", UserInfo.Red, Datos.Unico("Otra"))
        ' Two network types inserted in one statement, so lstSubEmpresa has items to choose from.
        ' The timer waits until they are loaded.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrTipoSubempresas (tipo, PRODUCT, Empresa) VALUES ('VN', @p0, @p1), ('VO', @p0, @p1)", UserInfo.Product, UserInfo.Red)
        ' This territory row, with cp and idArma, is what must reappear in Red_Redes_7 under the
        ' published network.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 5, 1, 8, 'Municipio', @p2, 1, 100, @p3)", UserInfo.IdUnico, UserInfo.Red, cp, idArma)

        ' The dialog frmGuardarRed, answered as the user does: a name, a new folder, the first network type.
        Dim respuesta As New Timer With {.Interval = 200}
        ' A Windows Forms timer ticks on the UI thread whenever messages are pumped. It can
        ' therefore reach frmGuardarRed while the menu click that opened the dialog has not
        ' returned yet.
        AddHandler respuesta.Tick, Sub()
                                       Dim g = Application.OpenForms.OfType(Of SIMMIX_RED.frmGuardarRed)().FirstOrDefault()
                                       ' Every 200 ms the handler returns until the dialog exists,
                                       ' is shown and has loaded its types. Selecting index 0 of
                                       ' an empty list would throw.
                                       If g Is Nothing OrElse Not g.Visible OrElse g.lstSubEmpresa.ItemCount = 0 Then Return
                                       ' Stopping first keeps a later tick from answering the
                                       ' dialog a second time while Aceptar's work runs.
                                       respuesta.Stop()
                                       g.txtNombreRed.Text = nombreRed
                                       g.chkCarpetaNueva.Checked = True
                                       g.txtCarpeta.Text = "Carpeta"
                                       ' Index 0 is whichever type the list shows first. The test
                                       ' checks the network row, not which type was chosen.
                                       g.lstSubEmpresa.SetSelected(0, True)
                                       g.btnAceptar.PerformClick()
                                   End Sub
        ' frmGuardarRed hands its answers to the program's own frmRed5 (the default instance), as the menu tile opens it.
        Dim f As SIMMIX_RED.frmRed5 = ZENVORIO.My.MyProject.Forms.frmRed5
        ' Only dialogos is in the Using. The default frmRed5 is not disposed here; it is closed
        ' explicitly after the clicks.
        Using dialogos As New Dialogos()
            f.Show()
            ' Started before the clicks, so the timer is already ticking when the dialog appears.
            respuesta.Start()
            Pulsar(f.navPublicar)
            ' Menus.Pulsar searches every visible ContextMenuStrip, opening submenus as it goes.
            ' It closes the menu, then clicks the item, and throws, listing the open menus, if no
            ' menu holds "Crear nueva".
            Menus.Pulsar("Crear nueva")
            ' Disposing stops the timer. If the dialog never appeared, the row-count assertion
            ' below is what fails.
            respuesta.Dispose()
            f.Close()
        End Using

        Dim red = Datos.Sql.Tabla("SELECT ID_RED, CARPETA, SUBEMPRESA FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = @p0 AND NOMBRE = @p1", UserInfo.Red, nombreRed)
        Assert.Equal(1, red.Rows.Count)
        Assert.Equal("Carpeta", CStr(red.Rows(0)("CARPETA")))
        ' ID_RED of the new network joins the published territory. Filtering also by cp leaves the
        ' one row copied from the working copy.
        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA FROM galvalia_2012.dbo.Red_Redes_7 WHERE ID_RED = @p0 AND CPOST = @p1", red.Rows(0)("ID_RED"), cp)
        Assert.Equal(1, territorio.Rows.Count)
        Assert.Equal(idArma, CInt(territorio.Rows(0)("IDARMA")))
    End Sub

    ''' <summary>
    ''' A company made up for this run has no networks. The test only checks that "Crear nueva"
    ''' still opens frmGuardarRed, by way of the flag the timer sets.
    ''' </summary>
    <Fact>
    Public Sub PublicarRed_SinRedesAun_OfreceCrearLaPrimera()
        Inicio.Usuario()
        ' A company of this run with no network yet.
        Dim redUsuario As String = UserInfo.Red
        ' UserInfo.Red is shared by every test. The Finally block restores it, so later tests see
        ' the real company again.
        UserInfo.Red = Datos.Unico("Empresa")
        ' The dialog frmGuardarRed that "Crear nueva" opens, cancelled as the user does.
        Dim abierto As Boolean = False
        Dim respuesta As New Timer With {.Interval = 200}
        AddHandler respuesta.Tick, Sub()
                                       Dim g = Application.OpenForms.OfType(Of SIMMIX_RED.frmGuardarRed)().FirstOrDefault()
                                       ' Unlike the publishing test, this handler does not wait
                                       ' for the type list: this company was given no types, and
                                       ' the dialog is cancelled anyway.
                                       If g Is Nothing OrElse Not g.Visible Then Return
                                       respuesta.Stop()
                                       ' The flag is set before Cancelar is pressed. It is read
                                       ' only after Finally has disposed the timer.
                                       abierto = True
                                       g.btnCancelar.PerformClick()
                                   End Sub
        Dim f As SIMMIX_RED.frmRed5 = ZENVORIO.My.MyProject.Forms.frmRed5
        Try
            Using dialogos As New Dialogos()
                f.Show()
                respuesta.Start()
                Pulsar(f.navPublicar)
                Menus.Pulsar("Crear nueva")
            End Using
        Finally
            ' Cleanup runs even if the menu click throws: the timer is stopped, the default form
            ' closed and the company restored, in that order.
            respuesta.Dispose()
            f.Close()
            UserInfo.Red = redUsuario
        End Try
        ' False here means the dialog never became visible within the click.
        Assert.True(abierto)
    End Sub

    ''' <summary>
    ''' Zone 5 is opened in the editor, renumbered to 6 and renamed. The zone must be changed in
    ''' place, not added.
    ''' </summary>
    <Fact>
    Public Sub EditarZona_CambiaSuNumeroYNombre()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim nuevoNombre As String = Datos.Unico("Zona")
        Zona(idArma, nombreZona)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Clic(f.Dev_lstMantAM, idArma & " | AM de prueba")
            Clic(f.Dev_lstMantZonas, nombreZona)
            Pulsar(f.zonasEditar2)
            ' The editor is prefilled from the selected zone: number 5 and its name.
            Assert.Equal("5", f.txtMantZonaN.Text)
            Assert.Equal(nombreZona, f.txtMantZonaNombre.Text)
            f.txtMantZonaN.Text = "6"
            f.txtMantZonaNombre.Text = nuevoNombre
            f.btnMantZonaAceptar.PerformClick()
            Assert.Empty(dialogos.Textos)
        End Using

        ' Filtering only by area manager means a second row would show the edit created a new zone
        ' instead of changing the old one.
        Dim zonas = Datos.Sql.Tabla("SELECT IDZONA, NOMBRE FROM galvalia_2012.dbo.Zona_7 WHERE IDUNICO = @p0 AND IDARMA = @p1", UserInfo.IdUnico, idArma)
        Assert.Equal(1, zonas.Rows.Count)
        Assert.Equal(6, CInt(zonas.Rows(0)("IDZONA")))
        Assert.Equal(nuevoNombre, CStr(zonas.Rows(0)("NOMBRE")))
    End Sub

    ''' <summary>
    ''' The region already holds Barcelona, and the user accepts it with Barcelona ticked again.
    ''' Exactly one Idr_idp_7 row must remain, with no duplicate.
    ''' </summary>
    <Fact>
    Public Sub EditarRegion_Aceptar_DejaUnaVezCadaProvinciaElegida()
        ' The area manager's id is not needed. The call only sets up the user, the working copy
        ' and the province.
        RedEnMantenimiento()
        ' A region of this run with Barcelona (8) already in it.
        Dim nombreRegion As String = Datos.Unico("Region")
        ' Keeps the id so the province rows can be read back for this region alone.
        Dim idRegion As Integer = Region(nombreRegion)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Clic(f.Dev_lstMantRegiones, nombreRegion)
            Pulsar(f.regEditar)
            ' Barcelona left ticked, as the user accepts the region as it was.
            f.Dev_lstMantRegProvincias.SetSelected(f.Dev_lstMantRegProvincias.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().EndsWith("Barcelona")), True)
            ' Aceptar writes the region's provinces from the ticked items.
            f.btnMantRegAceptar.PerformClick()
            Assert.Empty(dialogos.Textos)
        End Using

        Dim provincias = Datos.Sql.Tabla("SELECT IDPROV FROM galvalia_2012.dbo.Idr_idp_7 WHERE IDUNICO = @p0 AND IDREGION = @p1", UserInfo.IdUnico, idRegion)
        ' {8} and nothing else: one link to Barcelona, not the old row plus a new one.
        Assert.Equal({8}, provincias.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToArray())
    End Sub

    ''' <summary>
    ''' A dealership is inserted under zone 5 with one extra text field filled in. Saving without
    ''' the map must write the dealership, a point of sale with the same id and code, and the
    ''' field's value.
    ''' </summary>
    <Fact>
    Public Sub InsertarConcesion_GuardarSinMapa_LaGuardaConSuPuntoDeVentaYSuCampoAdicional()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim nombreConcesion As String = Datos.Unico("Concesion")
        Dim municipio As String = Datos.Unico("Municipio")
        Dim cp As Integer = New Random().Next(10000, 52999)
        Zona(idArma, nombreZona)
        ' The municipality and postal code in province 8 give the province, town and postal-code
        ' boxes values to accept.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, PROVINCIA) VALUES ('8', @p0, @p1, 'Barcelona')", municipio, cp)
        ' One extra text field defined for the network's dealerships (the panel adds its box as txt + field + subfield),
        ' once (a test host that crashed in this test left its row).
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrDefConcesionesEmpresa_7 WHERE EMPRESA = @p0 AND DEF_CAMPO = 'Gerente'", UserInfo.Red)
        ' Field 1, subfield 0 becomes the box name used below: "txt" + "0001" + "0000" =
        ' "txt00010000".
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDefConcesionesEmpresa_7 (EMPRESA, NUM_CAMPO, NUM_SUBCAMPO, DEF_CAMPO, DEF_SUBCAMPO, tipo) VALUES (@p0, 1, 0, 'Gerente', '', 'TEXT')", UserInfo.Red)

        ' The Finally block removes the field definition even when the form or an assertion fails,
        ' so the next run does not find it already there.
        Try
            Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
                f.Show()
                Clic(f.Dev_lstMantAM, idArma & " | AM de prueba")
                Clic(f.Dev_lstMantZonas, nombreZona)
                Pulsar(f.concInsertar2)
                ' The dealership editor takes its zone, 5, from the zone selected in the tree.
                Assert.Equal("5", f.txtMantConcesZona.Text)
                f.txtMantConcesN.Text = "12"
                f.txtMantConcesNombre.Text = nombreConcesion
                f.txtMantConcesCod.Text = "C12"
                f.txtMantConcesDireccion.Text = "Calle Mayor 1"
                f.cmbMantConcesProvincia.EditValue = "Barcelona"
                f.cmbMantConcesLocalidad.EditValue = municipio
                f.cmbMantConcesCP.EditValue = cp
                f.txtMantConcesTelefono.Text = "930000000"
                ' Inicio.Control finds the extra field's box by name inside GC_Concesiones.
                Inicio.Control(Of DevExpress.XtraEditors.TextEdit)(f.GC_Concesiones, "txt00010000").Text = "Ana"
                f.btnMantConcesGuardarSinMapa.PerformClick()
                Assert.Empty(dialogos.Textos)
            End Using
        Finally
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrDefConcesionesEmpresa_7 WHERE EMPRESA = @p0 AND DEF_CAMPO = 'Gerente'", UserInfo.Red)
        End Try

        Dim concesion = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION, CODCONCESION, MUNICIPIO, CP, TLFNO FROM galvalia_2012.dbo.Concesion_7 WHERE IDUNICO = @p0 AND NOMBRE = @p1", UserInfo.IdUnico, nombreConcesion)
        Assert.Equal(1, concesion.Rows.Count)
        Assert.Equal(idArma, CInt(concesion.Rows(0)("IDARMA")))
        Assert.Equal(5, CInt(concesion.Rows(0)("IDZONA")))
        Assert.Equal(12, CInt(concesion.Rows(0)("IDCONCESION")))
        Assert.Equal("C12", CStr(concesion.Rows(0)("CODCONCESION")))
        Assert.Equal(municipio, CStr(concesion.Rows(0)("MUNICIPIO")))
        Assert.Equal(cp.ToString(), CStr(concesion.Rows(0)("CP")))
        Assert.Equal("930000000", CStr(concesion.Rows(0)("TLFNO")))
        Dim puntoVenta = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION, IDPV, CODPV FROM galvalia_2012.dbo.PuntosVenta_7 WHERE IDUNICO = @p0 AND NOMBRE = @p1", UserInfo.IdUnico, nombreConcesion)
        Assert.Equal(1, puntoVenta.Rows.Count)
        Assert.Equal(idArma, CInt(puntoVenta.Rows(0)("IDARMA")))
        Assert.Equal(12, CInt(puntoVenta.Rows(0)("IDPV")))
        Assert.Equal("C12", CStr(puntoVenta.Rows(0)("CODPV")))
        ' The extra value is keyed by area manager, zone 5, dealership 12 and field number 1.
        Dim adicional = Datos.Sql.Tabla("SELECT VALOR FROM galvalia_2012.dbo.ConcesionAdicionales_7 WHERE IDUNICO = @p0 AND IDARMA = @p1 AND IDZONA = 5 AND IDCONCESION = 12 AND NUM_CAMPO = 1", UserInfo.IdUnico, idArma)
        Assert.Equal(1, adicional.Rows.Count)
        Assert.Equal("Ana", CStr(adicional.Rows(0)("VALOR")))
    End Sub

    ''' <summary>
    ''' The dealership is renamed and given a new phone number. Aceptar opens frmMapaConcesion, and
    ''' the timer presses "Actualizar posición". The saved position must stay the dealership's own
    ''' (41.4, 2.1), not the postal code's (41.5, 2.25).
    ''' </summary>
    <Fact>
    Public Sub EditarConcesion_Aceptar_GuardaSusDatosYLaPosicionDelMapa()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim nombreConcesion As String = Datos.Unico("Concesion")
        Dim nuevoNombre As String = Datos.Unico("Concesion")
        Dim cp As Integer = New Random().Next(10000, 52999)
        ZonaConConcesion(idArma, nombreZona, nombreConcesion, cp)
        ' The postal code's position differs from the dealership's, so the assertions can tell
        ' which of the two was saved.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, LATITUD, LONGITUD, PROVINCIA) VALUES ('8', 'Municipio', @p0, 41.5, 2.25, 'Barcelona')", cp)

        ' The map dialog frmMapaConcesion that Aceptar opens, answered as the user does: "Actualizar posición".
        Dim respuesta As New Timer With {.Interval = 200}
        AddHandler respuesta.Tick, Sub()
                                       Dim m = Application.OpenForms.OfType(Of SIMMIX_RED.frmMapaConcesion)().FirstOrDefault()
                                       ' An empty latitude box means the map dialog has not loaded
                                       ' its position yet, so the handler waits for the next tick.
                                       If m Is Nothing OrElse Not m.Visible OrElse m.txtlat.Text = "" Then Return
                                       respuesta.Stop()
                                       m.btnActPos.PerformClick()
                                   End Sub
        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            ElegirConcesion(f, idArma, nombreZona, nombreConcesion)
            Pulsar(f.concEditar2)
            Assert.Equal("C12", f.txtMantConcesCod.Text)
            Assert.Equal(cp.ToString(), f.cmbMantConcesCP.Text)
            f.txtMantConcesNombre.Text = nuevoNombre
            f.txtMantConcesTelefono.Text = "931111111"
            respuesta.Start()
            ' The click only returns after the map dialog has been answered by the timer.
            f.btnMantConcesAceptar.PerformClick()
            respuesta.Dispose()
            Assert.Empty(dialogos.Textos)
        End Using

        Dim concesion = Datos.Sql.Tabla("SELECT IDCONCESION, NOMBRE, TLFNO, LATITUD, LONGITUD FROM galvalia_2012.dbo.Concesion_7 WHERE IDUNICO = @p0 AND IDARMA = @p1", UserInfo.IdUnico, idArma)
        Assert.Equal(1, concesion.Rows.Count)
        Assert.Equal(12, CInt(concesion.Rows(0)("IDCONCESION")))
        Assert.Equal(nuevoNombre, CStr(concesion.Rows(0)("NOMBRE")))
        Assert.Equal("931111111", CStr(concesion.Rows(0)("TLFNO")))
        ' 41.4 and 2.1 are the values ZonaConConcesion stored, unchanged by the edit.
        Assert.Equal(41.4, CDbl(concesion.Rows(0)("LATITUD")))
        Assert.Equal(2.1, CDbl(concesion.Rows(0)("LONGITUD")))
    End Sub

    ''' <summary>
    ''' Without MapPoint maps, saving without the map takes the position from the postal code. The
    ''' dealership number also changes from 12 to 14.
    ''' </summary>
    <Fact>
    Public Sub EditarConcesion_GuardarSinMapaConOtroNumero_GuardaLaPosicionDeSuCodigoPostal()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim nombreConcesion As String = Datos.Unico("Concesion")
        Dim cp As Integer = New Random().Next(10000, 52999)
        ZonaConConcesion(idArma, nombreZona, nombreConcesion, cp)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, LATITUD, LONGITUD, PROVINCIA) VALUES ('8', 'Municipio', @p0, 41.5, 2.25, 'Barcelona')", cp)

        ' A user without MapPoint maps: the position is taken from the postal code.
        Dim mapasUsuario As Boolean = UserInfo.mapasMappoint
        ' The flag is global and restored in Finally, so no other test runs with it switched off.
        UserInfo.mapasMappoint = False
        Try
            Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
                f.Show()
                ElegirConcesion(f, idArma, nombreZona, nombreConcesion)
                Pulsar(f.concEditar2)
                ' The number typed replaces 12. The query below expects 14 in the single row.
                f.txtMantConcesN.Text = "14"
                f.btnMantConcesGuardarSinMapa.PerformClick()
                Assert.Empty(dialogos.Textos)
            End Using
        Finally
            UserInfo.mapasMappoint = mapasUsuario
        End Try

        Dim concesion = Datos.Sql.Tabla("SELECT IDCONCESION, LATITUD, LONGITUD FROM galvalia_2012.dbo.Concesion_7 WHERE IDUNICO = @p0 AND IDARMA = @p1", UserInfo.IdUnico, idArma)
        Assert.Equal(1, concesion.Rows.Count)
        ' The columns come back as IDCONCESION, LATITUD, LONGITUD, giving {14, 41.5, 2.25}: the
        ' new number and the postal code's position from territorio_7.
        Assert.Equal({14.0, 41.5, 2.25}, concesion.Rows(0).ItemArray.Select(Function(v) CDbl(v)).ToArray())
    End Sub

    ''' <summary>
    ''' The postal code belongs to dealership 12 in zone 5. The Asignar menu must give it to point
    ''' of sale 13 in a randomly numbered zone.
    ''' </summary>
    <Fact>
    Public Sub Asignar_UnCodigoPostalAOtroPuntoDeVenta_LePasaSuTerritorio()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim destino As String = Datos.Unico("PV")
        Dim cp As Integer = New Random().Next(10000, 52999)
        ' Zone ids are the network's own (the menu joins dealerships to their zone by id alone): one of this run only.
        Dim idZona As Integer = New Random().Next(1000, 99999)
        ' The source dealership owns cp.
        ZonaConConcesion(idArma, Datos.Unico("Zona"), Datos.Unico("Concesion"), cp)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST) VALUES ('8', 'Municipio', @p0)", cp)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, NOMBRE) VALUES (@p0, @p1, @p2, @p4, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, Datos.Unico("Zona"), idZona)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, @p1, @p2, @p4, 13, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, Datos.Unico("Concesion"), idZona)
        ' The destination point of sale. Its unique name is the caption clicked in the menu.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE) VALUES (@p0, @p1, @p2, @p4, 13, 13, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, destino, idZona)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            ' The assignment lists live on the Dev_Asignacion tab, so that tab is selected before
            ' any click.
            f.Dev_DockTab.SelectedTabPage = f.Dev_Asignacion
            ' Each click fills the next list: province, then town, then postal code.
            Clic(f.Dev_lstAsigProvincias, "Barcelona")
            Clic(f.Dev_lstAsigMunicipios, "Municipio")
            Clic(f.Dev_lstAsigCPs, cp.ToString())
            Pulsar(f.navAsignar)
            ' Throws if no open menu offers destino, for example when the navAsignar menu did not
            ' list the point of sale.
            Menus.Pulsar(destino)
            Assert.Empty(dialogos.Textos)
        End Using

        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION, IDPV FROM galvalia_2012.dbo.Red_7 WHERE IDUNICO = @p0 AND CPOST = @p1", UserInfo.IdUnico, cp)
        Assert.Equal(1, territorio.Rows.Count)
        ' {idArma, idZona, 13, 13}: area manager, zone, dealership and point of sale of the
        ' destination.
        Assert.Equal({idArma, idZona, 13, 13}, territorio.Rows(0).ItemArray.Select(Function(v) CInt(v)).ToArray())
    End Sub

    ''' <summary>
    ''' Deleting dealership 12 must keep its postal code as unassigned territory. It moves to
    ''' 99/99/999 with point of sale 9999, and its split stays at 100.
    ''' </summary>
    <Fact>
    Public Sub BorrarConcesion_SuTerritorioPasaALaConcesion999()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim nombreConcesion As String = Datos.Unico("Concesion")
        Dim cp As Integer = New Random().Next(10000, 52999)
        ZonaConConcesion(idArma, nombreZona, nombreConcesion, cp)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            ElegirConcesion(f, idArma, nombreZona, nombreConcesion)
            Pulsar(f.concBorrar2)
            Assert.Contains(dialogos.Textos, Function(t) t.Contains("'999 - Sin Terr. Asignado'"))
        End Using

        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Concesion_7 WHERE IDUNICO = @p0 AND NOMBRE = @p1", UserInfo.IdUnico, nombreConcesion).Rows.Count)
        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION, IDPV, SPLIT FROM galvalia_2012.dbo.Red_7 WHERE IDUNICO = @p0 AND CPOST = @p1", UserInfo.IdUnico, cp)
        Assert.Equal(1, territorio.Rows.Count)
        Assert.Equal(99, CInt(territorio.Rows(0)("IDARMA")))
        Assert.Equal(99, CInt(territorio.Rows(0)("IDZONA")))
        Assert.Equal(999, CInt(territorio.Rows(0)("IDCONCESION")))
        ' The point of sale also moves to the unassigned 9999.
        Assert.Equal(9999, CInt(territorio.Rows(0)("IDPV")))
        ' The split stays as it was.
        Assert.Equal(100, CInt(territorio.Rows(0)("SPLIT")))
    End Sub

    ''' <summary>
    ''' The same flow runs under a comma-decimal culture and a dot-decimal one. The typed position
    ''' must be saved identically in both.
    ''' </summary>
    <Theory>
    <InlineData("es-ES")>
    <InlineData("en-US")>
    Public Sub ConcesionPendiente_LocalizarYGuardar_GuardaSuPosicionYDejaDeEstarPendiente(nombreCultura As String)
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreConcesion As String = Datos.Unico("Concesion")
        ZonaConConcesion(idArma, Datos.Unico("Zona"), nombreConcesion, New Random().Next(10000, 52999))
        ' This row puts dealership 12 of zone 5 on the pending list that navMostrar shows.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.concesiones_Ptes_7 (IDUNICO, EMPRESA, IDARMA, IDZONA, IDCONCESION) VALUES (@p0, @p1, @p2, 5, 12)", UserInfo.IdUnico, UserInfo.Red, idArma)

        ' The map dialog frmMapaConcesion that the double click opens, answered as the user does: a position typed, Localizar, Guardar.
        Dim respuesta As New Timer With {.Interval = 200}
        AddHandler respuesta.Tick, Sub()
                                       Dim m = Application.OpenForms.OfType(Of SIMMIX_RED.frmMapaConcesion)().FirstOrDefault()
                                       ' Waits until the map dialog has filled its latitude box,
                                       ' so the typed values are not overwritten by the dialog's
                                       ' own load.
                                       If m Is Nothing OrElse Not m.Visible OrElse m.txtlat.Text = "" Then Return
                                       respuesta.Stop()
                                       ' Typed with a dot in both cultures.
                                       m.txtlat.Text = "41.45"
                                       m.txtlon.Text = "2.17"
                                       m.btnPingLATLON.PerformClick()
                                       m.btnActPos.PerformClick()
                                   End Sub
        ' The culture is saved here and restored in Finally, so other tests keep the thread's
        ' original culture.
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' A comma-decimal culture and a dot-decimal one: "41.45" typed is the same position in both.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(nombreCultura)
        Try
            Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
                f.Show()
                ' navMostrar shows the default frmPtes2, which the test then reads.
                Pulsar(f.navMostrar)
                Dim ptes As SIMMIX_RED.frmPtes2 = ZENVORIO.My.MyProject.Forms.frmPtes2
                ' Single fails unless exactly one pending row carries the dealership's name.
                Dim fila As Integer = Enumerable.Range(0, ptes.gvConPtes.RowCount).Single(Function(i) CStr(ptes.gvConPtes.GetRowCellValue(i, "CONCESION")) = nombreConcesion)
                ' The row index is used as the row handle, which holds for ungrouped rows.
                ptes.gvConPtes.FocusedRowHandle = fila
                respuesta.Start()
                ' OnDoubleClick is protected, so reflection raises the double click that opens the
                ' map dialog.
                ptes.grdConPtes.GetType().GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ptes.grdConPtes, {EventArgs.Empty})
                respuesta.Dispose()
                ' frmPtes2 is a default instance outside the Using, so it is closed explicitly.
                ptes.Close()
                Assert.Empty(dialogos.Textos)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try

        Dim concesion = Datos.Sql.Tabla("SELECT LATITUD, LONGITUD FROM galvalia_2012.dbo.Concesion_7 WHERE IDUNICO = @p0 AND IDARMA = @p1", UserInfo.IdUnico, idArma)
        ' Exact double equality: 41.45 and 2.17 must be stored as typed in both cultures.
        Assert.Equal({41.45, 2.17}, {CDbl(concesion.Rows(0)("LATITUD")), CDbl(concesion.Rows(0)("LONGITUD"))})
        ' Saving the position must also remove the pending row.
        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.concesiones_Ptes_7 WHERE IDUNICO = @p0 AND IDARMA = @p1", UserInfo.IdUnico, idArma).Rows.Count)
    End Sub

    ''' <summary>
    ''' A right click on the zone opens a menu of area managers. Choosing the second one must move
    ''' the zone to it and keep its id.
    ''' </summary>
    <Fact>
    Public Sub AsignarZona_AOtroAreaManager_LaPasaAEl()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim nombreZona As String = Datos.Unico("Zona")
        Dim otroAM As String = Datos.Unico("AM")
        Zona(idArma, nombreZona)
        ' idArma + 1 is above the highest id RedEnMantenimiento found, so it does not clash with
        ' an existing area manager.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma + 1, otroAM)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Clic(f.Dev_lstMantAM, idArma & " | AM de prueba")
            ' The right click on the zone opens the menu of the network's area managers.
            Clic(f.Dev_lstMantZonas, nombreZona, MouseButtons.Right)
            ' The menu item's caption is the other area manager's unique name.
            Menus.Pulsar(otroAM)
            Assert.Empty(dialogos.Textos)
        End Using

        Dim zonas = Datos.Sql.Tabla("SELECT IDARMA, IDZONA FROM galvalia_2012.dbo.Zona_7 WHERE IDUNICO = @p0 AND NOMBRE = @p1", UserInfo.IdUnico, nombreZona)
        Assert.Equal(1, zonas.Rows.Count)
        ' {idArma + 1, 5}: the area manager changes and zone id 5 stays.
        Assert.Equal({idArma + 1, 5}, zonas.Rows(0).ItemArray.Select(Function(v) CInt(v)).ToArray())
    End Sub

    ''' <summary>
    ''' A company with exactly one network type. The dialog must list that type alone.
    ''' </summary>
    <Fact>
    Public Sub GuardarRed_ConUnSoloTipoDeRed_LoOfreceParaElegir()
        Inicio.Usuario()
        ' A company of this run with a single network type of its own.
        Dim redUsuario As String = UserInfo.Red
        UserInfo.Red = Datos.Unico("Empresa")
        ' VN is the only type inserted for this company.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrTipoSubempresas (tipo, PRODUCT, Empresa) VALUES ('VN', @p0, @p1)", UserInfo.Product, UserInfo.Red)
        Try
            Using dialogos As New Dialogos(), g As New SIMMIX_RED.frmGuardarRed()
                g.Show()
                ' The list must hold only "VN", as text.
                Assert.Equal({"VN"}, g.lstSubEmpresa.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
            End Using
        Finally
            ' The types are deleted while UserInfo.Red still names the test's company. Only then
            ' is the real company restored, so the order of these two lines matters.
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrTipoSubempresas WHERE Empresa = @p0", UserInfo.Red)
            UserInfo.Red = redUsuario
        End Try
    End Sub

    ''' <summary>
    ''' Two area managers with the same zone, dealership and point-of-sale ids (5, 12, 12) but
    ''' different postal codes. The split view of a region must keep each postal code with its own
    ''' area manager.
    ''' </summary>
    <Fact>
    Public Sub Region_MostrarSplit_DejaCadaCodigoPostalConSuAreaManager()
        Dim idArma As Integer = RedEnMantenimiento()
        Dim cp As Integer = New Random().Next(10000, 52999)
        ' A second area manager whose zone, dealership and point of sale have the same ids (5, 12, 12).
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma + 1, Datos.Unico("AM"))
        ZonaConConcesion(idArma, Datos.Unico("Zona"), Datos.Unico("Concesion"), cp)
        ' cp + 1 keeps the second manager's postal code apart; the highest it can be is 52999.
        ZonaConConcesion(idArma + 1, Datos.Unico("Zona"), Datos.Unico("Concesion"), cp + 1)
        Dim nombreRegion As String = Datos.Unico("Region")
        ' The region holds Barcelona, where both postal codes lie.
        Region(nombreRegion)

        Using dialogos As New Dialogos(), f As New SIMMIX_RED.frmRed5()
            f.Show()
            Clic(f.Dev_lstMantRegiones, nombreRegion)
            ' pvMostrarsplit2 fills gvMantenimiento for the selected region.
            Pulsar(f.pvMostrarsplit2)
            Assert.Empty(dialogos.Textos)
            ' The area manager column is read by the name UserInfo.nivelesRed.Nivel1_Id. Every row
            ' with cp must carry idArma alone. A second value, idArma + 1, would show that rows
            ' were matched by zone and dealership ids without the area manager.
            Dim areasManager = Enumerable.Range(0, f.gvMantenimiento.RowCount).Where(Function(i) CStr(f.gvMantenimiento.GetRowCellValue(i, "CP")) = cp.ToString()).Select(Function(i) CInt(f.gvMantenimiento.GetRowCellValue(i, UserInfo.nivelesRed.Nivel1_Id))).ToArray()
            Assert.Equal({idArma}, areasManager)
        End Using
    End Sub

End Class
