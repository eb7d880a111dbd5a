Imports DevExpress.XtraPivotGrid

''' <summary>
''' A report cube of frmSeleccion_new: the user's dimensions and measures (usrGrpdimsmedsOnline), Marca in rows and
''' Matricul. as the measure, one period, then the generate button; frmInformesDev shows the pivot of the rows read.
''' </summary>
Public Class CuboTests

    <Fact>
    Public Sub Generar_MarcaPorMatriculaciones_MuestraLasSumasDelPeriodo()
        Dim usuario As String = Informe.Usuario("K")
        ' Two versions of two brands in the user's segmentation (idSeg 1), registered in and before the period.
        Dim marcaA As String = Datos.Unico("MA"), marcaB As String = Datos.Unico("MB")
        Dim versionA As String = Datos.Unico("V"), versionB As String = Datos.Unico("V")
        For Each v In {({versionA, marcaA}), ({versionB, marcaB})}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", v(0), v(1))
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, 1, 'TURISMOS', 'A', 'A1')", v(0))
        Next
        For Each fila In {({versionA, "2003-01-15", 3.0}), ({versionA, "2003-02-15", 4.0}), ({versionB, "2003-03-15", 5.0}), ({versionA, "2002-12-15", 100.0})}
            ' The whole monthly series (matrix_sm) and its last year (matrix_asm): the builder reads one or the other by the period.
            For Each tabla In {"matrix_sm", "matrix_asm"}
                Datos.Sql.Run("INSERT INTO galvalia_2012.dbo." & tabla & " (PRICARID, fecha, mmes, idprov, nmuni, cpost) VALUES (@p0, @p1, @p2, 28, 'MADRID', 28001)", fila(0), CDate(fila(1)), fila(2))
            Next
        Next
        Funciones.cargarFechaFinAñoMovil()

        Dim frm As New frmSeleccion_new()
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    frm.IC.MoverDimension("Marca", InicioCubo.Panel.CuboVertical)
                    frm.IC.MoverMedida("Matricul.")
                    Informe.Periodo(frm, 2003, 0, 2)
                    Dialogos.Pulsar(frm.barBtnGenerarDev)
                End Sub)

            Dim pivot As PivotGridControl = GenerarCubosDev.Pgrid
            Assert.True(frmInformesDev Is pivot.FindForm(), String.Join(" | ", mensajes))
            Dim dato = pivot.Fields.Cast(Of PivotGridField)().Single(Function(c) c.Area = PivotArea.DataArea)
            ' January to March: the December row stays out.
            Assert.Equal(7.0, CDbl(pivot.GetCellValue(New Object() {}, New Object() {marcaA}, dato)))
            Assert.Equal(5.0, CDbl(pivot.GetCellValue(New Object() {}, New Object() {marcaB}, dato)))
            Assert.Equal(12.0, CDbl(pivot.GetCellValue(New Object() {}, New Object() {}, dato)))
            ' The cube carries its summary, with the period chosen in frmSeleccion_new, and the query is logged.
            Dim resumen As String = CStr(pivot.Fields("fld_INFORMATION_CUBE").Tag)
            Assert.Contains("Fecha Desde" & Chr(170) & "2003-01" & Chr(169) & "Fecha Hasta" & Chr(170) & "2003-03" & Chr(169), resumen)
            Assert.Equal(1, Datos.Sql.Tabla("SELECT NumReg FROM administracionOnline.dbo.estadisticasOnline WHERE IdUser = @p0", usuario).Rows.Count)
        Finally
            frm.Dispose()
            frmInformesDev.Hide()
            For Each tabla In {"matrix_sm", "matrix_asm"}
                Datos.Sql.Run("DELETE FROM galvalia_2012.dbo." & tabla & " WHERE PRICARID IN (@p0, @p1)", versionA, versionB)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub AñoHasta_ConLosDatosEnUnSoloAño_OfreceSoloSusMeses()
        ' The user's data run from January to June 2003 (Informe.Usuario).
        Informe.Usuario("MH")
        Dim frm As New frmSeleccion_new()
        Try
            Dialogos.Durante(
                Sub()
                    frm.Show()
                    frm.Dev_LstAñoHasta.SelectedItem = 2003
                    ' The key the user lets go of in the year list, as the list raises it.
                    GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                        Invoke(frm.Dev_LstAñoHasta, New Object() {New KeyEventArgs(Keys.Down)})
                End Sub)

            Assert.Equal(6, frm.Dev_LstMesHasta.Items.Count)
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ListasDeFiltros_ConLaConsultaFallida_AvisaDelFallo()
        Informe.Usuario("LF")
        ' The user's database holds no segmentation table: the lists stay empty and the user is told why.
        UserInfo.DataBase = "Ventas_SEA"
        Dim frm As New frmSeleccion_new()
        Try
            Dim mensajes = Dialogos.Durante(Sub() GetType(frmSeleccion_new).GetMethod("CalcularDatos4wm", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, Nothing))

            Assert.Single(mensajes, Function(m) m.StartsWith("Simmix: "))
        Finally
            frm.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CrearItemDentroGrupo_EnElCuboVertical_LoPoneEnVertical()
        Dim cubo As New InicioCubo()
        Try
            cubo.CrearItemDentroGrupo(InicioCubo.Panel.CuboVertical, 0, 1, 1, "Marca")

            Assert.Equal("Marca", cubo.Vertical.Controls.Cast(Of Control)().Single().Name)
            Assert.Empty(cubo.Horizontal.Controls)
        Finally
            cubo.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' The population report of frmSeleccion_new (btnPob): a brand's registrations in the user's province against the
''' province's population (territorio_7), per 10,000 inhabitants, in ZENVORIO's frmGridPoblacion.
''' </summary>
Public Class PoblacionTests

    <Fact>
    Public Sub Poblacion_PorMarca_MuestraLaTasaPorDiezMilHabitantes()
        Dim usuario As String = Informe.Usuario("P")
        UserInfo.tablaTerritorio = "administracionOnline.dbo.territorio_7" : UserInfo.accesoCuboPoblacion = True
        ' Toledo (45) for this user, with 200,000 inhabitants, and 50 registrations of one brand there in February.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES ('45', 'TOLEDO', @p0, 'Clave.2024', 'galvalia_2012', 'galvalia')", usuario)
        If Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.ProvinciasDefaultOnline WHERE IdProv = 45").Rows.Count = 0 Then
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (45, 'TOLEDO')")
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST, PROVINCIA, POB) VALUES ('45', 'TOLEDO', 45001, 'TOLEDO', 200000)")
        End If
        Dim marca As String = Datos.Unico("MP"), version As String = Datos.Unico("V")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", version, marca)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, 1, 'TURISMOS', 'A', 'A1')", version)
        ' The provincial series (matrix_asp) that the report reads, and the monthly one (matrix_sm) that dates the data.
        For Each tabla In {"matrix_asp", "matrix_sm"}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo." & tabla & " (PRICARID, fecha, mmes, idprov, nmuni, cpost) VALUES (@p0, '2003-02-15', 50, 45, 'TOLEDO', 45001)", version)
        Next
        Funciones.cargarFechaFinAñoMovil()

        Dim frm As New frmSeleccion_new()
        Dim filas As DataTable = Nothing
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    frm.IC.MoverDimension("Marca", InicioCubo.Panel.CuboVertical)
                    frm.IC.MoverMedida("Matricul.")
                    Informe.Periodo(frm, 2003, 0, 2)
                    Dialogos.Pulsar(frm.btnPob)
                End Sub,
                Sub(f)
                    filas = CType(CType(f.Controls.Find("grdDatos", True)(0), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                    f.Close()
                End Sub)

            Assert.True(mensajes.SequenceEqual({"frmGridPoblacion"}), String.Join(" | ", mensajes))
            Assert.NotNull(filas)
            Dim fila As DataRow = filas.Select("Marca = '" & marca & "'").Single()
            Assert.Equal(50.0, CDbl(fila("Matricul.")))
            Assert.Equal(200000.0, CDbl(fila("Pobl.")))
            Assert.Equal(2.5, CDbl(fila("Tasa Pob.(x10000)")))
        Finally
            frm.Dispose()
            For Each tabla In {"matrix_asp", "matrix_sm"}
                Datos.Sql.Run("DELETE FROM galvalia_2012.dbo." & tabla & " WHERE PRICARID = @p0", version)
            Next
        End Try
    End Sub

End Class

''' <summary>
''' The daily increment report of frmSeleccion_new (BarBtnIncDiarioNorm): the month of the latest data against the year
''' before's registrations up to the same day (Incremento_Calculado), in frmInformesDev.
''' </summary>
Public Class IncrementoTests

    <Fact>
    Public Sub IncrementoDiario_PorMarca_MuestraElAñoAnterior()
        Informe.Usuario("D")
        Dim marca As String = Datos.Unico("MI"), version As String = Datos.Unico("V")
        Dim marcaNueva As String = Datos.Unico("MI"), versionNueva As String = Datos.Unico("V")
        For Each fila In {({version, marca}), ({versionNueva, marcaNueva})}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca) VALUES (@p0, @p1)", fila(0), fila(1))
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, 1, 'TURISMOS', 'A', 'A1')", fila(0))
        Next
        ' June 2003 up to the 11th (8 of Madrid's 21 working days): 12 registrations (matrix_a; matrix_asm and matrix_sm date
        ' the latest data), 10 the year before; the new brand: 8 registrations, none the year before.
        For Each tabla In {"matrix_a", "matrix_sm", "matrix_asm"}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo." & tabla & " (PRICARID, fecha, mmes, mmesa, idprov, nmuni, cpost) VALUES (@p0, '2003-06-11', 12, 8, 28, 'MADRID', 28001)", version)
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo." & tabla & " (PRICARID, fecha, mmes, mmesa, idprov, nmuni, cpost) VALUES (@p0, '2003-06-11', 8, 0, 28, 'MADRID', 28001)", versionNueva)
        Next
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Incremento_Calculado (PRICARID, fecha, MATRAA, IDPROV, nmuni, cpost) VALUES (@p0, '2002-06-10', 10, 28, 'MADRID', 28001)", version)
        ' Madrid's working days of June 2003, by which the report weighs the month's days to come.
        If Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.DiasLaborables WHERE IDPROV = 28 AND AÑO = 2003 AND MES = 6").Rows.Count = 0 Then
            For dia As Integer = 1 To 30
                Dim fecha As New Date(2003, 6, dia)
                Datos.Sql.Run("INSERT INTO administracionOnline.dbo.DiasLaborables (IDPROV, PROVINCIA, FECHA, AÑO, MES, DIA, LABORABLE) VALUES (28, 'MADRID', @p0, 2003, 6, @p1, @p2)", fecha, dia, If(fecha.DayOfWeek = DayOfWeek.Saturday OrElse fecha.DayOfWeek = DayOfWeek.Sunday, 0, 1))
            Next
        End If
        Funciones.cargarFechaFinAñoMovil()

        ' The report opens in a tab of its own; a fresh frmInformesDev keeps other reports' tabs, and their grids, away.
        frmInformesDev.Close()
        Dim frm As New frmSeleccion_new()
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    frm.IC.MoverDimension("Marca", InicioCubo.Panel.CuboVertical)
                    frm.IC.MoverMedida("Matricul.")
                    Informe.Periodo(frm, 2003, 5, 5)
                    Dialogos.Pulsar(frm.BarBtnIncDiarioNorm)
                End Sub)

            Dim pivot As DevExpress.XtraPivotGrid.PivotGridControl = GenerarCubosDev.Pgrid
            Dim valor = Function(campo As String, m As String) CDbl(pivot.GetCellValue(New Object() {}, New Object() {m}, pivot.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField)().First(Function(c) c.FieldName = campo)))
            Assert.True(frmInformesDev Is pivot.FindForm(), String.Join(" | ", mensajes))
            Assert.Equal(12.0, valor("mmes", marca))
            Assert.Equal(10.0, valor("matraa", marca))
            ' With no registrations the year before, the projection is the month so far scaled by the month's working days.
            Assert.Equal(8.0 * (Funciones.diasFaltan + Funciones.diasTranscurridos) / Funciones.diasTranscurridos, valor("PROY", marcaNueva), 6)
        Finally
            frm.Dispose()
            frmInformesDev.Close()
            For Each tabla In {"matrix_a", "matrix_sm", "matrix_asm", "Incremento_Calculado"}
                Datos.Sql.Run("DELETE FROM galvalia_2012.dbo." & tabla & " WHERE PRICARID IN (@p0, @p1)", version, versionNueva)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub IncrementoDiario_ConLaBaseActualizandose_QuitaElPanelDeProgreso()
        Informe.Usuario("DA")
        Dim producto As String = Datos.Unico("P")
        Dim frm As New frmSeleccion_new()
        Try
            Dialogos.Durante(
                Sub()
                    frm.Show()
                    ' The warnings are on and the user's database is being updated (estadoBD): the run stops at once.
                    UserInfo.OpcionAdvertencias = True
                    UserInfo.Product = producto
                    Datos.Sql.Run("INSERT INTO administracionOnline.dbo.estadoBD (PRODUCT, BBDD, Actualizando) VALUES (@p0, 'galvalia_2012', 'SI')", producto)
                    Dialogos.Pulsar(frm.BarBtnIncDiarioNorm)
                End Sub)

            ' The progress panel laid over the form at the start is gone with the run.
            Assert.DoesNotContain(frm.Controls.OfType(Of Panel)(), Function(p) p.Controls.OfType(Of ProgressBar)().Any())
        Finally
            frm.Dispose()
            UserInfo.OpcionAdvertencias = False
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.estadoBD WHERE PRODUCT = @p0", producto)
        End Try
    End Sub

End Class

''' <summary>
''' The modified-network reports of frmSeleccion_new (PopInformeRedModificada): the period's registrations in the official
''' VALVIVIA network, by the statements of administracionOnline.dbo.Valvivia_sql_PRISMA (WM RedesDAO.getRedModificada_Valvivia);
''' postcode 28189's registrations stay out of the total, the Renting ones or the others are added back.
''' </summary>
Public Class RedModificadaTests

    <Fact>
    Public Sub InformesTotales_SumanLoQueDejanFueraLosCodigosPostalesApartados()
        Informe.Usuario("RM")
        UserInfo.AcessoInformeRedModificada = True
        If Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.ProvinciasDefaultOnline WHERE IdProv = 28").Rows.Count = 0 Then
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (28, 'MADRID')")
        End If
        ' The official VALVIVIA network: one dealer and point of sale holding Madrid's 28001 and 28189.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE, VISIBLE, ES_OFICIAL) VALUES ('VALVIVIA', @p0, 1, 1)", Datos.Unico("Red"))
        Dim red As Integer = CInt(Datos.Sql.Tabla("SELECT MAX(ID_RED) FROM galvalia_2012.dbo.Redes_7 WHERE EMPRESA = 'VALVIVIA'").Rows(0)(0))
        Dim seg As Integer = New Random().Next(100000, 999999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SegmentacionOficial_Empresa (empresa, SEG_ID) VALUES ('VALVIVIA', @p0)", seg)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_Redes_7 (ID_RED, EMPRESA, IDARMA, NOMBRE) VALUES (@p0, 'VALVIVIA', 1, 'Centro')", red)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, NOMBRE) VALUES (@p0, 'VALVIVIA', 1, 1, 'Madrid')", red)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE, CODCONCESION) VALUES (@p0, 'VALVIVIA', 1, 1, 1, 'Concesion', '09999')", red)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE, CODPV) VALUES (@p0, 'VALVIVIA', 1, 1, 1, 1, 'Punto', '1')", red)
        For Each cp In {({"Madrid", "28001"}), ({"Torremocha de Jarama", "28189"})}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPV, IDPROV, NMUNI, CPOST, SPLIT) VALUES (@p0, 'VALVIVIA', 1, 1, 1, 1, 28, @p1, @p2, 100)", red, cp(0), CInt(cp(1)))
        Next
        ' A BMW in the official segmentation, and a channel of this run, Renting or not by its detailed subchannel.
        Dim version As String = Datos.Unico("V"), canal As String = Datos.Unico("C")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.DATOS (PRICARID, marca, MODELO, BODYTYPE, FUEL) VALUES (@p0, 'BMW', 'X1', 'SUV', 'Gasolina')", version)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (PRICARID, ID_SEG, MERCADO, SEG, SUBSEG) VALUES (@p0, @p1, 'TURISMOS', 'D', 'D1')", version, seg)
        For Each s In {({"E | Renting", "Renting", "S"}), ({"E | Empresas Detall", "Empresas Detall", "N"})}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.CANAL_SUBCANAL (canal, subcanal, DESGSUBCANAL, RENTING, product) VALUES (@p0, @p1, @p2, @p3, 'galvalia_2012')", canal, s(0), s(1), s(2))
        Next
        ' February 2003: one registration in 28001, two not Renting and four Renting in 28189.
        For Each m In {({"28001", "Madrid", "Empresas Detall", "N", "1"}), ({"28189", "Torremocha de Jarama", "Empresas Detall", "N", "2"}), ({"28189", "Torremocha de Jarama", "Renting", "S", "4"})}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.matrix_s (PRICARID, fecha, mmes, idprov, nmuni, cpost, CANALES, SUBCANAL, TIPO_DATO) VALUES (@p0, '2003-02-15', @p1, 28, @p2, @p3, @p4, @p5, @p6)",
                          version, CDbl(m(4)), m(1), CInt(m(0)), canal, m(2), m(3))
        Next
        Funciones.cargarFechaFinAñoMovil()

        Dim frm As New frmSeleccion_new()
        Dim totales As New List(Of Double)
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    Informe.Periodo(frm, 2003, 0, 2)
                    For Each nombre In {"InfTotalRedModificada", "InfTotal-Renting", "InfTotal-NoRenting"}
                        Dim enlace As DevExpress.XtraBars.BarItemLink = frm.PopInformeRedModificada.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Single(Function(l) l.Item.Name = nombre)
                        Dialogos.Pulsar(enlace.Item, enlace)
                        Dim pivot As PivotGridControl = GenerarCubosDev.Pgrid
                        If frmInformesDev Is pivot.FindForm() Then totales.Add(CDbl(pivot.GetCellValue(New Object() {}, New Object() {}, pivot.Fields.Cast(Of PivotGridField)().Single(Function(c) c.Area = PivotArea.DataArea))))
                    Next
                End Sub)

            ' Informe Total: 28001 alone; - Renting: with 28189's not Renting; - NO Renting: with 28189's Renting.
            Assert.True(totales.SequenceEqual({1.0, 3.0, 5.0}), String.Join(" | ", totales) & " | " & String.Join(" | ", mensajes))
        Finally
            frm.Dispose()
            frmInformesDev.Hide()
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.matrix_s WHERE PRICARID = @p0", version)
            Datos.Sql.Run("DELETE FROM administracionOnline.dbo.CANAL_SUBCANAL WHERE canal = @p0", canal)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.SegmentacionOficial_Empresa WHERE empresa = 'VALVIVIA' AND SEG_ID = @p0", seg)
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Redes_7 WHERE ID_RED = @p0", red)
        End Try
    End Sub

End Class

''' <summary>The user of a report test, as the login leaves a daily contract, with Marca and Matricul. among their dimensions.</summary>
Friend Module Informe
    Friend Function Usuario(prefijo As String) As String
        Dim id As String = Datos.Unico(prefijo)
        UserInfo = Sesion.Nueva(id, "Clave.2024")
        ' The data period, theme and date of the latest data, as the login leaves them for a daily contract.
        With UserInfo
            .AñoDesde = 2003 : .MesDesde = 1 : .AñoHasta = 2003 : .MesHasta = 6 : .MaxReg = 100000 : .Tema = "DevExpress Style"
        End With
        With dateUser
            .DateDataUser = "2003-06-30" : .DateDataUserFormat = New Date(2003, 6, 30) : .DateDataUserFormat2 = "20030630" : .DescriptionDateDataUser = "2003-06-30"
        End With
        ' One group of dimensions holding Marca and one of measures holding Matricul. (panels 0 and 5 of InicioCubo).
        For Each d In {({"0", "Marca", "1"}), ({"5", "Matricul.", "101"})}
            Dim iddimmed As String = Datos.Unico("I"), grupo As String = Datos.Unico("G")
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.gruposdims (Grupo, DoM, IdGrp) VALUES (@p0, @p1, @p0)", grupo, d(0))
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.dimsmeds (dom, iddimmed, DimMed, producto, VERSION) VALUES (@p0, @p1, @p2, 'galvalia', '')", CInt(d(0)), iddimmed, d(1))
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrGrpdimsmedsOnline (dom, iddimmed, IdGrp, product, iduser, passuser, bbdd, posgrp, grpexpand, itemdom, itemindex, itemiconindex, itemttag, itemposgrp) VALUES (@p0, @p1, @p2, 'galvalia', @p3, 'Clave.2024', 'galvalia_2012', '1', '1', @p4, @p5, 0, '', 1)", d(0), iddimmed, grupo, id, CInt(d(0)), CInt(d(2)))
        Next
        Return id
    End Function

    ''' <summary>The period the user picks in frmSeleccion_new's lists: one year, its months from the first to the last (from 0).</summary>
    Friend Sub Periodo(frm As frmSeleccion_new, año As Integer, mesDesde As Integer, mesHasta As Integer)
        frm.Dev_LstAñoDesde.SelectedItem = año
        frm.Dev_LstAñoHasta.SelectedItem = año
        frm.Dev_LstMesDesde.SelectedIndex = mesDesde
        frm.Dev_LstMesHasta.SelectedIndex = mesHasta
    End Sub
End Module
