''' <summary>The cube viewer (frmInformesDev): a cube saved to a file and opened back, and its xlsx export.</summary>
Public Class CuboTests

    <Fact>
    Public Sub Guardar_YAbrir_DevuelveElMismoCubo()
        ' Inicio.Usuario runs the plug-in start only on its first call in the test run, so
        ' UserInfo and the other program-wide user state exist before the viewer is built.
        Inicio.Usuario()
        ' Datos.Unico appends eight hex characters of a new GUID, so each seller name is distinct
        ' and a lookup by name finds one row of the cube.
        Dim a As String = Datos.Unico("A"), b As String = Datos.Unico("B")
        ' Carpeta makes a fresh folder and points the program's export path and stored setting at
        ' it, so the dialogs open in a folder holding only this test's files.
        Dim ruta As String = IO.Path.Combine(Carpeta(), Datos.Unico("cubo") & ".pelravelCube")
        ' Ficheros gets the path twice because its queue answers dialogs in order: the save dialog
        ' takes the first copy and the open dialog the second. Disposal runs in reverse, so the
        ' form goes before the two timers.
        Using dialogos As New Dialogos(), ficheros As New Ficheros(ruta, ruta), f As New frmInformesDev()
            f.Show()
            ' Seller a gets two rows (3 and 4) and b one row (5), so the cube totals are 7 and 5;
            ' the grid is stored where a generated cube is kept.
            GenerarCubosDev.Pgrid = Cubo.EnPestaña(f, {New KeyValuePair(Of String, Integer)(a, 3), New KeyValuePair(Of String, Integer)(a, 4), New KeyValuePair(Of String, Integer)(b, 5)})
            ' The cube's information (its period), written as a generated cube gets it.
            Using seleccion As New Form()
                ' Each list gets one item chosen by its name: names containing "Año", such as
                ' Dev_LstAñoDesde, get the year, and the month lists get the month name.
                For Each lista In {"Dev_LstAñoDesde", "Dev_LstMesDesde", "Dev_LstAñoHasta", "Dev_LstMesHasta"}
                    Dim l As New DevExpress.XtraEditors.ListBoxControl With {.Name = lista}
                    l.Items.Add(If(lista.Contains("Año"), "2011", "Marzo"))
                    l.SelectedIndex = 0
                    seleccion.Controls.Add(l)
                Next
                ' cargarInformationInCube gets the temporary form holding the four named lists;
                ' that form is disposed at End Using, right after this call.
                f.cargarInformationInCube(seleccion)
            End Using
            Dim antes As Integer = f.XtraTab.TabPages.Count
            ' Pulsar calls the private click handler by reflection with a Nothing sender and event
            ' args; Ficheros fills in the path when the save dialog appears and Dialogos clicks OK
            ' or Yes on any message box.
            Cubo.Pulsar(f, "BtnCubeGuardar_Click")
            Assert.True(IO.File.Exists(ruta))

            ' The second queued path answers the open dialog, so the file just written is read
            ' back.
            Cubo.Pulsar(f, "BtnCubeAbrir_Click")

            Assert.Equal(antes + 1, f.XtraTab.TabPages.Count)
            ' The opened cube is taken as the first control of the selected tab, the same layout
            ' EnPestaña gives a tab.
            Dim abierto = CType(f.XtraTab.SelectedTabPage.Controls(0), DevExpress.XtraPivotGrid.PivotGridControl)
            ' Unidades reads the mmes cell on seller a's row, so the two rows 3 and 4 must come
            ' back summed to 7; b's single row gives 5.
            Assert.Equal(7, CInt(Cubo.Unidades(abierto, a)))
            Assert.Equal(5, CInt(Cubo.Unidades(abierto, b)))

            ' Its Info item shows that information in frmFiltros.
            Dim datos As New List(Of String)
            ' The timer ticks on the test's thread, so it fires only while a message loop runs
            ' there, such as the loop of a window the Info handler shows; each tick copies every
            ' open frmFiltros' rows as "Dato=Valor" and closes that window.
            Using reloj As New Timer With {.Interval = 200}
                AddHandler reloj.Tick, Sub()
                                           For Each filtros In Application.OpenForms.OfType(Of frmFiltros)().ToList()
                                               datos.AddRange(CType(filtros.GridInfo.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Dato")) & "=" & CStr(r("Valor"))))
                                               filtros.Close()
                                           Next
                                       End Sub
                reloj.Start()
                ' The timer is disposed as soon as this call returns, so only ticks during the
                ' call can fill datos.
                Cubo.Pulsar(f, "btnPiePagina_ItemClick")
            End Using
            ' The year and month put in the lists above come back as the "Fecha Desde" row,
            ' written year-dash-month.
            Assert.Contains("Fecha Desde=2011-03", datos)
        End Using
    End Sub

    <Fact>
    Public Sub ExportarXlsx_EscribeCadaFilaDelCubo()
        Inicio.Usuario()
        Dim a As String = Datos.Unico("A"), b As String = Datos.Unico("B")
        Dim ruta As String = IO.Path.Combine(Carpeta(), Datos.Unico("cubo") & ".xlsx")
        Using dialogos As New Dialogos(), ficheros As New Ficheros(ruta), f As New frmInformesDev()
            f.Show()
            Cubo.EnPestaña(f, {New KeyValuePair(Of String, Integer)(a, 3), New KeyValuePair(Of String, Integer)(a, 4), New KeyValuePair(Of String, Integer)(b, 5)})
            ' The workbook is read only after End Using has disposed the form.
            Cubo.Pulsar(f, "BtnExportXlsx_ItemClick")
        End Using

        Using libro As New ClosedXML.Excel.XLWorkbook(ruta)
            Dim celdas = libro.Worksheets.First().CellsUsed().ToList()
            ' fila returns the row number of the one cell whose text is the given seller name;
            ' Single fails if the name is missing or repeated.
            Dim fila = Function(v As String) celdas.Single(Function(c) c.GetString() = v).Address.RowNumber
            ' The one other used cell on seller a's row must hold 3 + 4 = 7.
            Assert.Equal("7", celdas.Single(Function(c) c.Address.RowNumber = fila(a) AndAlso c.GetString() <> a).GetString())
            Assert.Equal("5", celdas.Single(Function(c) c.Address.RowNumber = fila(b) AndAlso c.GetString() <> b).GetString())
        End Using
    End Sub

    <Fact>
    Public Sub ExportarXlsxVariasHojas_UnaHojaPorValor_YElFiltroDelUsuarioSigue()
        Inicio.Usuario()
        Dim a As String = Datos.Unico("A")
        ' Two zones that share their first 30 characters, and a third one that the user filtered out.
        Dim z1 As String = "Zona de ventas del noroeste peninsular 1", z2 As String = "Zona de ventas del noroeste peninsular 2", z3 As String = Datos.Unico("Z")
        Dim ruta As String = IO.Path.Combine(Carpeta(), Datos.Unico("cubo") & ".xlsx")
        PathTemp = IO.Path.GetDirectoryName(ruta) & IO.Path.DirectorySeparatorChar
        Using dialogos As New Dialogos(), ficheros As New Ficheros(ruta), f As New frmInformesDev()
            f.Show()
            Dim p = Cubo.EnPestaña(f, {New KeyValuePair(Of String, Integer)(a, 3), New KeyValuePair(Of String, Integer)(a, 4), New KeyValuePair(Of String, Integer)(a, 5)})
            Dim t = CType(p.DataSource, DataTable)
            t.Columns.Add("zona", GetType(String))
            ' Row 0 (3 units) goes to z1, row 1 (4) to z2 and row 2 (5) to z3.
            t.Rows(0)("zona") = z1 : t.Rows(1)("zona") = z2 : t.Rows(2)("zona") = z3
            ' With the field's default filter type the values in FilterValues are excluded, so
            ' z3's row drops out of the totals.
            Dim zona As New DevExpress.XtraPivotGrid.PivotGridField("zona", DevExpress.XtraPivotGrid.PivotArea.FilterArea) With {.Name = "zona"}
            p.Fields.Add(zona)
            zona.FilterValues.Add(z3)
            p.RefreshData()
            Cubo.Pulsar(f, "BtnExportXlsxMultiple_ItemClick")

            ' After the export seller a still shows 3 + 4 = 7, not 12, so the user's filter stays
            ' in place.
            Assert.Equal(7, CInt(Cubo.Unidades(p, a)))
        End Using

        Using libro As New ClosedXML.Excel.XLWorkbook(ruta)
            Assert.Equal(3, libro.Worksheets.Count)
            ' Excel limits sheet names to 31 characters and z1 and z2 differ only at their 40th,
            ' yet two distinct names starting "Zona de ventas" must appear.
            Assert.Equal(2, libro.Worksheets.Select(Function(h) h.Name).Where(Function(n) n.StartsWith("Zona de ventas")).Distinct().Count())
        End Using
    End Sub

    <Fact>
    Public Sub EnviarExcel_GuardaElCuboEnXlsx()
        Inicio.Usuario()
        Dim a As String = Datos.Unico("A")
        Dim ruta As String = IO.Path.Combine(Carpeta(), Datos.Unico("cubo") & ".xlsx")
        Using dialogos As New Dialogos(), ficheros As New Ficheros(ruta), f As New frmInformesDev()
            f.Show()
            Cubo.EnPestaña(f, {New KeyValuePair(Of String, Integer)(a, 3), New KeyValuePair(Of String, Integer)(a, 4)})
            ' RaiseClick is the item's non-public method, invoked by reflection with Nothing event
            ' args, as a user's click reaches the handler.
            f.BtnEmailExcel.GetType().GetMethod("RaiseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.BtnEmailExcel, {Nothing})
        End Using

        Using libro As New ClosedXML.Excel.XLWorkbook(ruta)
            Dim celdas = libro.Worksheets.First().CellsUsed().ToList()
            Dim fila As Integer = celdas.Single(Function(c) c.GetString() = a).Address.RowNumber
            ' The used cell beside seller a's name must hold 3 + 4 = 7.
            Assert.Equal("7", celdas.Single(Function(c) c.Address.RowNumber = fila AndAlso c.GetString() <> a).GetString())
        End Using
    End Sub

    <Fact>
    Public Sub Medidas_PrecioConTasaDePoblacion_EsElCocienteDeLosTotales()
        ' The shared measures string, restored in Finally whatever the assertion's outcome.
        Dim medidas As String = VarCubo.VarCuboM
        Dim vendedor As String = Datos.Unico("A")
        Dim t As New DataTable()
        t.Columns.Add("nombre_venta", GetType(String))
        t.Columns.Add("mmes", GetType(Integer))
        t.Columns.Add("facturax", GetType(Decimal))
        ' The two rows add up to 4 registrations and 600 in facturax.
        t.Rows.Add(vendedor, 1, 100D)
        t.Rows.Add(vendedor, 3, 500D)
        Dim p As New DevExpress.XtraPivotGrid.PivotGridControl()
        p.Fields.Add(New DevExpress.XtraPivotGrid.PivotGridField("nombre_venta", DevExpress.XtraPivotGrid.PivotArea.RowArea) With {.Name = "nombre_venta"})
        Try
            ' AddMedidas takes no grid argument, so the grid is handed over through the shared
            ' GenerarCubosDev.Pgrid first.
            GenerarCubosDev.Pgrid = p
            VarCubo.VarCuboM = "'Matricul.','Precio','T.Pob'"
            ' Only "Matricul." is passed, with the data area; the field captioned Precio is then
            ' looked up among all the grid's fields.
            GetType(GenerarCubosDev).GetMethod("AddMedidas", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, {New String() {"Matricul."}, DevExpress.XtraPivotGrid.PivotArea.DataArea})
            p.DataSource = t
            Dim precio = p.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField)().Single(Function(c) c.Caption = "Precio")
            ' 600 € over 4 registrations, not 100 + 500 / 3 from row by row.
            Assert.Equal(150D, CDec(p.GetCellValue(New Object() {}, New Object() {vendedor}, precio)))
        Finally
            VarCubo.VarCuboM = medidas
            p.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ExportarCubo_AUnaCarpetaQueNoExiste_AvisaDelFallo()
        Inicio.Usuario()
        Dim ruta As String = IO.Path.Combine(IO.Path.GetTempPath(), Datos.Unico("sincarpeta"), "cubo.xls")
        Using f As New frmInformesDev()
            Dim p = Cubo.EnPestaña(f, {New KeyValuePair(Of String, Integer)(Datos.Unico("A"), 3)})
            Assert.ThrowsAny(Of Exception)(Sub() Export.ExportCube(p, ruta))
        End Using
        Assert.False(IO.File.Exists(ruta))
    End Sub

    <Fact>
    Public Sub Matriculaciones_PorSubCanales_SumaLasDeCadaSubcanal()
        Inicio.Usuario()
        Dim canal As String = Datos.Unico("C"), subcanal As String = Datos.Unico("S")
        ' @p1 fills both subcanal and DESGSUBCANAL; the product is the user's, set by
        ' Inicio.Usuario.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.CANAL_SUBCANAL (canal, RENTING, subcanal, product, DESGSUBCANAL) VALUES (@p0, 'EMPRESA', @p1, @p2, @p1)", canal, subcanal, UserInfo.Product)
        ' Two rows of the same channel and subchannel in one month, with 3 and 4 units.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_sm (PRICARID, fecha, mmes, CANALES, SUBCANAL, TIPO_DATO) VALUES ('P1', '20110310', 3, @p0, @p1, 'EMPRESA')", canal, subcanal)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_sm (PRICARID, fecha, mmes, CANALES, SUBCANAL, TIPO_DATO) VALUES ('P1', '20110320', 4, @p0, @p1, 'EMPRESA')", canal, subcanal)
        Dim antes() As String = {VarCubo.VarCuboV, VarCubo.VarCuboH, VarCubo.VarCuboF, VarCubo.VarCuboM}
        Dim desde As String = VarConsultas.FechaDesdeFormat2, hasta As Date = VarConsultas.FechaHastaFormat, ultimo As String = dateUser.DateDataUserFormat2
        Dim territorio As NorraNix.VariablesTerritorio = VarTerritorio, canales As NorraNix.VariablesCanales = VarCanales
        Try
            ' No territory or channel filter (another screen's selection may be left in them).
            VarTerritorio = New NorraNix.VariablesTerritorio : VarCanales = New NorraNix.VariablesCanales
            ' The user puts SubCanales in the rows and Matricul. in the measures of a cube of March 2011.
            VarCubo.VarCuboV = "'SubCanales'" : VarCubo.VarCuboH = "" : VarCubo.VarCuboF = "" : VarCubo.VarCuboM = "'Matricul.'"
            VarConsultas.FechaDesdeFormat2 = "20110301" : VarConsultas.FechaHastaFormat = New Date(2011, 3, 1) : dateUser.DateDataUserFormat2 = "20111231"
            ' partes(0) is VarCuboV split at commas, here the single item "'SubCanales'"; the four
            ' empty strings are the remaining arguments.
            Dim partes() As Object = {Split(VarCubo.VarCuboV, ","), "", "", "", ""}
            ' Invoke writes ByRef arguments back into the array, which is how partes(1) holds the
            ' query built by ConstruirM afterwards.
            GetType(Funciones).GetMethod("ConstruirM", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, partes)

            Dim filas = PELRAVEL_Base.WebDs.MyReader("SELECT subcanal, SUM(mmes) AS mmes FROM (" & CStr(partes(1)) & ") M GROUP BY subcanal", True, "", "Table", UserInfo.DataBase).Tables("Table").Rows.Cast(Of DataRow)()
            ' The test subchannel's two rows add up to 3 + 4 = 7.
            Assert.Equal(7, CInt(filas.Single(Function(r) CStr(r("subcanal")) = subcanal)("mmes")))
        Finally
            VarCubo.VarCuboV = antes(0) : VarCubo.VarCuboH = antes(1) : VarCubo.VarCuboF = antes(2) : VarCubo.VarCuboM = antes(3)
            VarConsultas.FechaDesdeFormat2 = desde : VarConsultas.FechaHastaFormat = hasta : dateUser.DateDataUserFormat2 = ultimo
            VarTerritorio = territorio : VarCanales = canales
        End Try
    End Sub

    <Fact>
    Public Sub AgrupadoDeProvincias_ConUnEjeDelCuboSinPoner_AgrupaSinRed()
        Inicio.Usuario()
        Dim provincia As String = Datos.Unico("P")
        Dim antes() As String = {VarCubo.VarCuboV, VarCubo.VarCuboH, VarCubo.VarCuboF, VarTerritorio.Var_Region, VarTerritorio.Var_Zona, VarTerritorio.Var_Concesion, VarTerritorio.Var_PtosVenta, UserInfo.idRed, agrTerritorio}
        Dim lista As Object = agrListTerritorio
        Try
            ' A user with a network groups provinces with no network filter; only the rows of the cube are set yet.
            VarCubo.VarCuboV = "'Provincia'" : VarCubo.VarCuboH = Nothing : VarCubo.VarCuboF = Nothing
            VarTerritorio.Var_Region = "" : VarTerritorio.Var_Zona = "" : VarTerritorio.Var_Concesion = "" : VarTerritorio.Var_PtosVenta = ""
            ' idRed "1" is a user with a network, "nprov" groups by province and the list holds
            ' only the test's province.
            UserInfo.idRed = "1" : agrTerritorio = "nprov" : agrListTerritorio = New String() {provincia}

            ' ConstruirAgrupado returns SQL text; the check needs only the CASE branch naming the
            ' province through the terr alias.
            Assert.Contains("WHEN terr.provincia='" & provincia & "'", GenerarCubos.ConstruirAgrupado())
        Finally
            VarCubo.VarCuboV = antes(0) : VarCubo.VarCuboH = antes(1) : VarCubo.VarCuboF = antes(2)
            VarTerritorio.Var_Region = antes(3) : VarTerritorio.Var_Zona = antes(4) : VarTerritorio.Var_Concesion = antes(5) : VarTerritorio.Var_PtosVenta = antes(6)
            UserInfo.idRed = antes(7) : agrTerritorio = antes(8) : agrListTerritorio = lista
        End Try
    End Sub

    <Fact>
    Public Sub ComparativaMatriculaciones_AlCargar_MuestraLasAcumuladasPorPuntoDeVentaYTiempo()
        Inicio.Usuario()
        ' Random.Next excludes its upper bound, so the network id falls from 500000 to 899999.
        Dim red As Integer = New Random().Next(500000, 900000), punto As String = Datos.Unico("PV"), muni As String = Datos.Unico("M")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, IDZONA, IDCONCESION, IDPV, NOMBRE) VALUES (@p0, @p0, @p0, @p0, @p1)", red, punto)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, POB) VALUES ('8', @p0, 8001, 100)", muni)
        For Each t In {New With {.min = 5, .vtas = 10}, New With {.min = 10, .vtas = 4}}
            ' Each row is tied to the current user, the inserted municipality and the network id
            ' as zone, concession and point of sale.
            Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.PV_Ventas_potencial_cuotas (ID_USUARIO, Seleccion, tiempo_min, idzona, idconcesion, idpv, nmuni, CODPOS, VtasPropias, PotTotales) VALUES (@p0, 'Base', @p1, @p4, @p4, @p4, @p2, 8001, @p3, 100)", UserInfo.IdUser, t.min, muni, t.vtas, red)
        Next
        ' id_red is set on the My.Forms instance, which Predeterminado reaches by reflection, and
        ' put back in Finally.
        Dim seleccion = Cubo.Predeterminado(Of frmSeleccionRedSimulacion)()
        Dim antes As Integer = seleccion.id_red
        seleccion.id_red = red
        Try
            Using f As New Form(), c As New UserC_ComparativaMatriculaciones()
                f.Controls.Add(c)
                f.Show()
                Dim p = c.Controls.OfType(Of PivotGrid_UserControl)().Single().getPivotGrid()
                Dim filas = CType(p.DataSource, DataTable).Rows.Cast(Of DataRow)().Where(Function(r) CStr(r("PuntoVenta")) = punto).ToList()
                ' 10 registrations within 5 minutes, then 4 more within 10: 14 within 10 minutes.
                Assert.Equal({10, 14}, filas.OrderBy(Function(r) CInt(r("Tiempo"))).Select(Function(r) CInt(r("Mat"))).ToArray())
            End Using
        Finally
            seleccion.id_red = antes
        End Try
    End Sub

    ''' <summary>A folder of the test's own for the file dialogs to open in (Mono's dialogs list the whole folder).</summary>
    Private Shared Function Carpeta() As String
        Dim ruta As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Datos.Unico("cubos"))).FullName
        UserInfo.rutaExportacionesInformes = ruta
        SaveSetting("Simmix", "USUARIO", "DirInformes", ruta)
        Return ruta
    End Function

End Class
