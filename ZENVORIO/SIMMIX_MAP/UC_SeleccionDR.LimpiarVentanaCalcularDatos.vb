' Resets and refills the vehicle-registration selection screen of this user control from the
' current user's profile. LimpiarVentana is the entry point. It clears every filter list, then
' fills the product lists through CalcularDatos2wm or CalcularDatos4wm, depending on the product.
' It then fills the territory lists through CargarRegiones or directly through RellenarProvincias,
' depending on the network id. Finally it resets the selection holders, the date range and which
' lists are enabled. Each fill sends a batch of SQL statements in one WebDs.MyReader call and
' reads the result sets by position as Table, Table1, and so on.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Utils.Menu
Imports PELRAVEL_Base

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR

    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Rebuilds the whole selection screen in a fixed order: flags, clearing, product lists,
    ''' territory lists, market selection, selection variables, dates and enabling. None of the
    ''' optional parameters is read in this body.
    ''' </summary>
    Public Sub LimpiarVentana(Optional ByVal cargandoConsulta As Boolean = False, Optional ByVal esInicio As Boolean = False, Optional ByVal esBtnLimpiar As Boolean = False, Optional ByVal esBatch As Boolean = False, Optional ByVal indice As Integer = 0, Optional ByVal total As Integer = 0)

        ' The wait cursor is restored in the Finally block, so it returns to default after both
        ' success and error.
        Cursor.Current = Cursors.WaitCursor

        Dim floatForm As New XtraForm
        Try

            ' limpiando is reset to False at the end of the Try block or when an error is caught.
            limpiando = True

            Dim pos As Integer = 1
            Dim tot As Integer = 9
            Dim progreso As Double = (pos * 100) / tot

            If esInicio Then
                Application.DoEvents()
            End If

            ' cargando is set here and is not cleared in this file. CargarSegmentacion does
            ' nothing while it is True.
            cargando = True
            filtrosConsultaCargada = String.Empty
            agrProducto = String.Empty
            agrTerritorio = String.Empty
            Application.DoEvents()

            MostrarControlesPorProducto()

            ' Every list is emptied before refilling, because the fill methods add items without
            ' clearing most lists first.
            Dev_LstLicencias.Items.Clear()
            Dev_LstMercado.Items.Clear()
            Dev_LstSegCC.Items.Clear()
            Dev_LstSegmento.Items.Clear()
            Dev_LstSubSegmento.Items.Clear()
            Dev_LstMarca.Items.Clear()
            Dev_LstModelo.Items.Clear()
            Dev_LstModelYear.Items.Clear()
            Dev_LstSerieAño.Items.Clear()
            Dev_LstSerieMes.Items.Clear()
            Dev_LstBodyType.Items.Clear()
            Dev_LstNPtas.Items.Clear()
            Dev_LstTraccion.Items.Clear()
            Dev_LstFuel.Items.Clear()
            Dev_LstEmisiones.Items.Clear()
            Dev_LstCC.Items.Clear()
            Dev_LstCV.Items.Clear()
            Dev_LstNumCil.Items.Clear()
            Dev_LstCambio.Items.Clear()
            Dev_LstPeso.Items.Clear()
            Dev_LstPrecio.Items.Clear()
            Dev_LstPromocion.Items.Clear()
            Dev_LstVersion.Items.Clear()
            Dev_LstRegiones.Items.Clear()
            Dev_LstAM.Items.Clear()
            Dev_LstZonas.Items.Clear()
            Dev_LstConcesiones.Items.Clear()
            Dev_LstPtosVenta.Items.Clear()
            Dev_LstProvincia.Items.Clear()
            Dev_LstMunicipio.Items.Clear()
            Dev_LstCP.Items.Clear()
            Dev_txtFiltro.Enabled = False
            Dev_txtFiltro.Text = String.Empty

            Dev_LstRenting.Items.Clear()
            Dev_LstCanales.Items.Clear()
            Dev_LstSubCanales.Items.Clear()
            Dev_LstTipoMatricula.Items.Clear()
            Dev_LstActividad.Items.Clear()
            Dev_LstServicio.Items.Clear()

            ' Only the two 2wm product codes take the 2wm query batch; every other product,
            ' including every galvalia variant, takes the 4wm batch.
            If UserInfo.Product = "2wm" OrElse UserInfo.Product = "2wm_2012" Then
                CalcularDatos2wm()
            Else
                CalcularDatos4wm()
            End If

            ' A network id of "0" means provinces are filled directly. Otherwise CargarRegiones
            ' fills regions and then calls RellenarProvincias itself as its last step.
            If UserInfo.idRed = "0" Then
                RellenarProvincias()
            Else
                CargarRegiones()
            End If

            'Mercados
            ZENVORIO.Funciones.seleccionarMercadosUsuario(Dev_LstMercado)

            ' Runs after the lists are filled and markets selected, so the selection holders start
            ' empty against the fresh lists.
            InicializarVariablesSeleccion()

            CargarFechasMatriculaciones()

            ' Picks the closed-month or current-month time range from the contract type, after the
            ' registration dates have been loaded.
            SeleccionarFechaPorTipoUser()

            Habilitar_Deshabilitar_PantallaSeleccion()

            ' The concessions group is only resized when the user has no points of sale; nothing
            ' in this method restores its height otherwise.
            If Not UserInfo.PuntosVenta Then
                GrpConcesiones.Height = 264
            End If
            Dev_TabControl.SelectedTabPageIndex = 0
            ' The four network group captions come from the user's network level names, so the
            ' labels follow each customer's hierarchy.
            GrpAM.Text = UserInfo.nivelesRed.Nivel1
            GrpZonas.Text = UserInfo.nivelesRed.Nivel2
            GrpConcesiones.Text = UserInfo.nivelesRed.Nivel3
            grpPtosVenta.Text = UserInfo.nivelesRed.Nivel4
            limpiando = False

        Catch ex As Exception
            ' Exceptions rethrown by the fill methods land here. The message is shown, and lists
            ' filled before the failure keep their items.
            limpiando = False
            XtraMessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables lists from the user's price, data-level, territory and channel keys. It
    ''' is called after the lists are filled, so it only changes enabled state, never content.
    ''' </summary>
    Private Sub Habilitar_Deshabilitar_PantallaSeleccion()

        ' Price and promotion lists are usable only when PriceKey is exactly "YES"; any other
        ' value, including empty, disables them.
        Dev_LstPrecio.Enabled = (UserInfo.PriceKey = "YES")
        Dev_LstPromocion.Enabled = (UserInfo.PriceKey = "YES")

        ' At the "Modelo + Fuel" data level the technical attribute lists are disabled, since data
        ' is not broken down below model and fuel.
        Dev_LstTraccion.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstCC.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstNumCil.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstCV.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstEmisiones.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")
        If UserInfo.Product = "2wm" And Not UserInfo.Product = "2wm_2012" Then
            Dev_LstNPtas.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")
        End If
        Dev_LstCambio.Enabled = (UserInfo.LevelDataKey <> "Modelo + Fuel")

        ' Version and body type are enabled only at the "Versión" data level, which is stricter
        ' than the "Modelo + Fuel" test above.
        Dev_LstVersion.Enabled = (UserInfo.LevelDataKey = "Versión")
        Dev_LstBodyType.Enabled = (UserInfo.LevelDataKey = "Versión")

        ' A "Nacional" territory key disables the province list.
        Dev_LstProvincia.Enabled = (UserInfo.TerritoryKey <> "Nacional")
        Dev_LstMunicipio.Enabled = (UserInfo.TerritoryKey <> "Nacional")
        Dev_LstCP.Enabled = (UserInfo.TerritoryKey <> "Nacional")

        ' These two lines set the final state of the municipality and postcode lists: only
        ' "Municipio + CP" enables them.
        Dev_LstMunicipio.Enabled = (UserInfo.TerritoryKey = "Municipio + CP")
        Dev_LstCP.Enabled = (UserInfo.TerritoryKey = "Municipio + CP")

        If UserInfo.Product = "galvalia" Or UserInfo.Product = "galvalia_2012" Or UserInfo.Product = "galvaliaGCI" Or
             UserInfo.Product = "galvaliaRAHN" Or UserInfo.Product = "galvaliaBMW" Or UserInfo.Product = "galvaliaBMW_2012" Or UserInfo.Product = "galvaliaRAHN_2012" _
             Or UserInfo.Product = "galvaliaTOYOTA_2012" Then

            ' The sub-channel list is disabled here for the listed galvalia products only and is never
            ' re-enabled in this method.
            If UserInfo.OpcionCanales = "Ninguno" Then
                Dev_LstSubCanales.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Chooses the date range from the contract type. "Diario" always uses the current month and
    ''' "Mensual" always the closed month. Any other contract type leaves the dates as
    ''' CargarFechasMatriculaciones set them.
    ''' </summary>
    Private Sub SeleccionarFechaPorTipoUser()
        Select Case UserInfo.tipoContrato
            Case "Diario"
                TiemposMesEnCurso()
            Case "Semanal"
                ' Year and month are compared together, so a data month of 3 against a current data
                ' month of 4 in the same year picks the closed-month range.
                If Year(CDate(dateUser.DateDataUser)) * 12 + Month(CDate(dateUser.DateDataUser)) < Year(CDate(dateUser.DiaDatos)) * 12 + Month(CDate(dateUser.DiaDatos)) Then
                    TiemposMesCerrado()
                Else
                    TiemposMesEnCurso()
                End If
            Case "Quincenal"
                ' InStr returns 0 when "completo" is absent from the description, so only a
                ' description containing it selects the closed month.
                If InStr(dateUser.DescriptionDateDataUser, "completo") <> 0 Then
                    TiemposMesCerrado()
                Else
                    TiemposMesEnCurso()
                End If
            Case "Mensual"
                TiemposMesCerrado()
        End Select
    End Sub
    ''' <summary>
    ''' Public so callers can reset the stored selection without rebuilding the lists. It clears the
    ''' last query text and reinitialises the product, territory, channel, cube and export holders.
    ''' </summary>
    Public Sub InicializarVariablesSeleccion()

        ultimaConsulta = String.Empty

        VarProducto.InicializarCampos()
        VarTerritorio.InicializarCampos()
        VarCanales.InicializarCampos()
        VarCubo.InicializarCampos()
        exportConsulta.InicializarCampos()

    End Sub
    ''' <summary>
    ''' Fills the 2wm product lists from one batch of five queries. Results are read by position:
    ''' Table licences, Table1 markets, Table2 SEGCC segments, Table3 channels and Table4 PFPJ
    ''' activities.
    ''' </summary>
    Private Sub CalcularDatos2wm()
        Dim Sql As String = String.Empty
        Dim myDS As New DataSet

        ' A failure in any query or table lookup ends the fill and is passed to the caller, and
        ' lists filled up to that point keep their items.
        Try

            ' Licencias------------------
            Sql = "Select distinct bodytype as licencias from [" &
                Replace(UserInfo.DataBase, "]", "]]") &
                "].dbo.datos d,administracionOnline.dbo.usrMercadosOnline m,[" &
                Replace(UserInfo.DataBase, "]", "]]") &
                "].dbo.SEG_ID_SEGMENTACIONES s " &
                " where m.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and m.passuser='" & Replace(UserInfo.PassUser, "'", "''") &
                "' and m.Product='" & Replace(UserInfo.Product, "'", "''") & "' and m.BbDd='" &
                Replace(UserInfo.DataBase, "'", "''") & "' " &
                " and s.ID_SEG=" & UserInfo.idSeg & " " &
                " AND S.MERCADO=M.MERCADO and s.pricarid=d.pricarid order by 1 "

            ' Mercado -----------------------------------------------------------------------------------------------------------------------------
            Sql = Sql & "Select mercado from administracionOnline.dbo.usrMercadosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " &
                " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") &
                "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado "

            ' Carga los segmentos
            Sql = Sql & "Select id from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " &
                " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " &
                " and product='" & Replace(UserInfo.Product, "'", "''") & "' " &
                "and bbdd='" & Replace(UserInfo.DataBase, "'", "''") & "' and tipo='SEGCC' order by id "

            Sql = Sql & "SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL "
            Sql = Sql & "where product='" & Replace(UserInfo.Product, "'", "''") & "' order by canal "

            Sql = Sql & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            Sql = Sql & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='PFPJ' ORDER BY ID "

            ' The batch returns one result set per SELECT in order. Adding, removing or reordering
            ' a SELECT shifts every later TableN name read below.
            myDS = WebDs.MyReader(Sql, True, "<DB_ACCESS_KEY>", "Table", UserInfo.DataBase)

            With Dev_LstLicencias
                ' Each fill adds the rows' first column as text, then calls SetSelected(0, False)
                ' so the first item is not left selected. An empty result leaves the list empty
                ' and skips that call.
                If myDS.Tables("Table").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table").Rows(pos)(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            With Dev_LstMercado
                If myDS.Tables("Table1").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table1").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table1").Rows(pos)(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            With Dev_LstSegCC
                If myDS.Tables("Table2").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table2").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table2").Rows(pos)(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            ' Channels are added without deselecting; the user's channels are applied first, and
            ' only then is the first item deselected if the list has any items.
            If myDS.Tables("Table3").Rows.Count > 0 Then

                For pos As Integer = 0 To myDS.Tables("Table3").Rows.Count - 1
                    Dev_LstCanales.Items.Add(myDS.Tables("Table3").Rows(pos)(0).ToString)
                Next

            End If

            'Seleccionamos los canales
            Funciones.seleccionarCanalesUsuario(Dev_LstCanales)
            If Dev_LstCanales.Items.Count > 0 Then
                Dev_LstCanales.SetSelected(0, False)
            End If

            With Dev_LstActividad
                If myDS.Tables("Table4").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table4").Rows.Count - 1
                        ' Activities are shown as "ID | TIPO", combining both columns of the PFPJ
                        ' rows.
                        .Items.Add(myDS.Tables("Table4").Rows(pos)(0).ToString & " | " & myDS.Tables("Table4").Rows(pos)(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With
            Exit Sub
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Fills the 4wm product lists from one batch of seven queries. The galvaliaVO product swaps
    ''' the registration-type query for a vehicle-age query and gets no services list.
    ''' </summary>
    Private Sub CalcularDatos4wm()
        Dim Sql As String = String.Empty
        Dim myDS As New DataSet

        Try

            ' Markets are limited to those present in the user's segmentation and in the user's
            ' market table, ordered by the user's market position. Closing brackets in the
            ' database name are doubled to keep it inside the bracketed identifier.
            Sql = "SELECT sis.MERCADO FROM (select distinct mercado from [" & Replace(UserInfo.DataBase, "]", "]]") & "].dbo.Seg_Id_Segmentaciones WHERE ID_SEG = " & UserInfo.idSeg & ") sis,administracionOnline.dbo.usrMercadosOnline umo " &
                  "WHERE sis.MERCADO=umo.Mercado and umo.IdUser = '" & Replace(UserInfo.IdUser, "'", "''") & "' and umo.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and umo.Product='" & Replace(UserInfo.Product, "'", "''") & "' and umo.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado "

            Sql = Sql & "SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL "
            Sql = Sql & "where product='" & Replace(UserInfo.Product, "'", "''") & "' order by canal "

            If UserInfo.Product <> "galvaliaVO" Then
                Sql = Sql & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
                Sql = Sql & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='CLAVE' ORDER BY ID "
            Else
                ' For galvaliaVO, idmes is converted to int so the padding below can compare it
                ' numerically.
                Sql = Sql & "Select convert(int,idmes) as idmes,meses from edadusado order by 1 "
            End If

            Sql = Sql & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            Sql = Sql & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='PFPJ' ORDER BY ID "

            Sql = Sql & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            Sql = Sql & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='SERVICIO' ORDER BY ID "

            ' The renting query returns an empty ID column beside RENTING, so the renting list
            ' reads column 1.
            Sql = Sql & "SELECT distinct '' as ID ,RENTING FROM administraciononline.dbo.CANAL_SUBCANAL "
            Sql = Sql & "where product='" & Replace(UserInfo.Product, "'", "''") & "' "

            Sql = Sql & "SELECT distinct ID, TIPO FROM administraciononline.dbo.claves "
            Sql = Sql & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='EFICIENCIA' ORDER BY ID "

            ' Result sets by position are Table markets, Table1 channels, Table2 CLAVE types (or
            ' vehicle ages for galvaliaVO), Table3 PFPJ activities, Table4 services, Table5 renting and
            ' Table6 efficiency. Both Table2 branches return exactly one result set, so the later
            ' positions do not depend on the product.
            myDS = WebDs.MyReader(Sql, True, "<DB_ACCESS_KEY>", "Table", UserInfo.DataBase)
            With Dev_LstMercado
                ' The market list is cleared again here, so this method does not depend on
                ' LimpiarVentana having emptied it.
                .Items.Clear()
                If myDS.Tables("Table").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table").Rows(pos)(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            With Dev_LstRenting
                If myDS.Tables("Table5").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table5").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table5").Rows(pos)(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            With Dev_LstCanales
                If myDS.Tables("Table1").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table1").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table1").Rows(pos)(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            'Seleccionamos los canales
            Funciones.seleccionarCanalesUsuario(Dev_LstCanales)

            ' The registration-type list is always cleared and refilled from Table2. Only the text
            ' format differs between the two branches; each applies the user's registration types
            ' afterwards.
            If UserInfo.Product <> "galvaliaVO" Then
                With Dev_LstTipoMatricula
                    .Items.Clear()
                    If myDS.Tables("Table2").Rows.Count > 0 Then
                        For pos As Integer = 0 To myDS.Tables("Table2").Rows.Count - 1
                            .Items.Add(myDS.Tables("Table2").Rows(pos)(0).ToString & " | " & myDS.Tables("Table2").Rows(pos)(1).ToString)
                        Next
                    End If
                End With

                'Seleccionamos los tipos de modelo matriculacion
                Funciones.seleccionarTipoMatriculaUsuario(Dev_LstTipoMatricula)

            ElseIf UserInfo.Product = "galvaliaVO" Then
                With Dev_LstTipoMatricula
                    Dim str As String = String.Empty
                    .Items.Clear()
                    If myDS.Tables("Table2").Rows.Count > 0 Then
                        For pos As Integer = 0 To myDS.Tables("Table2").Rows.Count - 1
                            ' Pads the age id to three digits so the items sort and read evenly.
                            ' For example, 7 becomes "007", 45 becomes "045" and 120 stays "120",
                            ' each followed by " | " and the month text.
                            If myDS.Tables("Table2").Rows(pos)(0) < 10 Then
                                str = "00" & myDS.Tables("Table2").Rows(pos)(0).ToString
                            ElseIf myDS.Tables("Table2").Rows(pos)(0) < 100 Then
                                str = "0" & myDS.Tables("Table2").Rows(pos)(0).ToString
                            Else
                                str = myDS.Tables("Table2").Rows(pos)(0).ToString
                            End If
                            .Items.Add(str & " | " & myDS.Tables("Table2").Rows(pos)(1))
                        Next
                    End If
                End With
                'Seleccionamos los tipos de modelo matriculacion
                Funciones.seleccionarTipoMatriculaUsuario(Dev_LstTipoMatricula)
            End If

            With Dev_LstActividad
                If myDS.Tables("Table3").Rows.Count > 0 Then
                    For pos As Integer = 0 To myDS.Tables("Table3").Rows.Count - 1
                        .Items.Add(myDS.Tables("Table3").Rows(pos)(0).ToString & " | " & myDS.Tables("Table3").Rows(pos)(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            ' galvaliaVO users get no services list; its Table4 result set is still read for other
            ' products only.
            If UserInfo.Product <> "galvaliaVO" Then
                ' Services come from Table4, the SERVICIO keys, shown as "ID | TIPO".
                With Dev_LstServicio
                    .Items.Clear()
                    If myDS.Tables("Table4").Rows.Count > 0 Then
                        For pos As Integer = 0 To myDS.Tables("Table4").Rows.Count - 1
                            .Items.Add(myDS.Tables("Table4").Rows(pos)(0).ToString & " | " & myDS.Tables("Table4").Rows(pos)(1).ToString)
                        Next
                        .SetSelected(0, False)
                    End If
                End With
            End If
            Exit Sub
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Reloads licences and markets, then refills the product lists below the market level and
    ''' unmarks lists from the segment. It is skipped entirely while cargando is True, so change
    ''' events fired during LimpiarVentana do not trigger it.
    ''' </summary>
    Private Sub CargarSegmentacion()
        If Not cargando Then

            CargarLicencias()
            CargarMercados()
            RellenarListasProducto("Dev_LstMercado", Dev_LstMercado, False)
            DesmarcarListasDesdeSegmento(True)

        End If
    End Sub
    ''' <summary>
    ''' Fills the region list with ids zero-padded to the widest id for this company and network. It
    ''' then resets the lower territory lists and refills area managers and provinces.
    ''' </summary>
    Private Sub CargarRegiones()
        Dim sql As String = String.Format("SELECT max(len(IDREGION)) FROM region_redes_7 REGION WHERE REGION.EMPRESA='{0}' AND REGION.ID_RED={1} ",
                                       Replace(UserInfo.Red, "'", "''"), UserInfo.idRed)

        Dev_LstRegiones.Items.Clear()
        ' The width defaults to 2. MAX returns one row with NULL when the network has no regions,
        ' so n stays 2 in that case.
        Dim n As Integer = 2
        Dim myDs As New DataSet

        myDs = WebDs.MyReader(sql, True, "<DB_ACCESS_KEY>", "Table", UserInfo.DataBase)
        If Not myDs.Tables("Table").Rows(0).IsNull(0) Then
            n = CInt(myDs.Tables("Table").Rows(0)(0))
            ' A width of 1 is raised to 2, so region ids are never shown with fewer than two
            ' digits.
            If n = 1 Then
                n = 2
            End If
        End If

        Dim strFills As String = String.Empty

        ' strFills holds n zeros. RIGHT keeps the last n characters of zeros plus the id: with n =
        ' 3 and id 7, '000' + '7' = '0007', giving '007'.
        For i As Integer = 0 To n - 1
            strFills &= "0"
        Next

        sql = String.Format("SELECT RIGHT('{0}'+cast(IDREGION AS varchar),{1}),NOMBRE FROM region_redes_7 REGION " &
                            " WHERE REGION.EMPRESA='{2}' " &
                            " AND REGION.ID_RED={3} ORDER BY IDREGION",
                            strFills, n, Replace(UserInfo.Red, "'", "''"), UserInfo.idRed)

        ' The first result is dropped before the second query, whose rows become the "code | name"
        ' items of the region list.
        myDs.Tables.Clear()
        myDs = WebDs.MyReader(sql, True, "<DB_ACCESS_KEY>", "Table", UserInfo.DataBase)


        If myDs.Tables("Table").Rows.Count > 0 Then
            For pos As Integer = 0 To myDs.Tables("Table").Rows.Count - 1
                Dev_LstRegiones.Items.Add(String.Format("{0} | {1}", myDs.Tables("Table").Rows(pos)(0),
                                                        myDs.Tables("Table").Rows(pos)(1)))
            Next
        End If

        ' The lower territory lists are deselected before ComprobarSelectores,
        ' RellenarAreasManager and RellenarProvincias run, so those steps start with no stale
        ' selection.
        DeseleccionarCombo(Dev_LstAM)
        DeseleccionarCombo(Dev_LstZonas)
        DeseleccionarCombo(Dev_LstConcesiones)
        DeseleccionarCombo(Dev_LstPtosVenta)
        DeseleccionarCombo(Dev_LstProvincia)
        DeseleccionarCombo(Dev_LstMunicipio)
        DeseleccionarCombo(Dev_LstCP)

        ComprobarSelectores()
        RellenarAreasManager()
        RellenarProvincias()
    End Sub

End Class
End Namespace
