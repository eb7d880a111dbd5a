Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen

Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports ZENVORIO.Declaraciones
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports System.Data.OleDb
Imports PELRAVEL_Base

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

#Region " RECOGIDA DE VALORES DE LOS CONTROLES PARA LOS DISTINTOS CALCULOS "


    ''' <summary>
    ''' Doubles every apostrophe so the value can sit inside a single-quoted SQL string literal. For
    ''' example, a'b becomes a''b, which SQL Server reads back as a'b. Every user value placed
    ''' between quotes in this file's queries goes through it.
    ''' </summary>
    Private Shared Function EscaparComillasSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Walks the selected regions, gathers two-digit province codes into one list, and returns True
    ''' as soon as Funciones.ExisteId reports True for a code against the codes gathered so far. It
    ''' returns False when every selected region has been processed without that. The list grows
    ''' across all regions, so each code is checked against the codes from every region handled
    ''' before it. With no region selected the loop never runs and the result is False.
    ''' </summary>
    Public Function ComprobarRegiones() As Boolean
        Dim existeId = False
        Dim listidRegNac As New List(Of String)
        Dim sqlWhereReg = ""
        Dim dsreg As New DataSet
        Try
            ' One query is built and sent per selected region. When idRed is "0" the query does
            ' not use the region at all, so every pass sends the same text.
            For II As Integer = 0 To Dev_LstRegiones.SelectedItems.Count - 1
                If UserInfo.idRed = "0" Then
                    ' RIGHT('00'+...,2) turns the numeric province id into a two-character code.
                    ' For example, 7 becomes '007' and then '07', and 28 becomes '0028' and then
                    ' '28'.
                    sqlWhereReg = "Select DISTINCT RIGHT('00'+cast(IDPROV AS varchar),2), PROVINCIA "
                    sqlWhereReg = sqlWhereReg & "from administracionOnline.dbo.usrProvinciasOnline "
                    sqlWhereReg = sqlWhereReg & "where IdUser = '" & EscaparComillasSql(UserInfo.IdUser) & "' "
                    sqlWhereReg = sqlWhereReg & "and PassUser = '" & EscaparComillasSql(UserInfo.PassUser) & "' "
                    sqlWhereReg = sqlWhereReg & "and Product = '" & EscaparComillasSql(UserInfo.Product) & "' "
                    sqlWhereReg = sqlWhereReg & "and BbDd = '" & EscaparComillasSql(UserInfo.DataBase) & "' "
                Else
                    ' The region id is the first two characters of the selected item's text,
                    ' placed unquoted inside IN (...), so an item starting "07" gives IN (07).
                    ' Text shorter than two characters makes Substring throw, which the Catch
                    ' turns into a message and a True result. The joins to red_redes_7 and the two
                    ' ID_RED conditions limit the provinces to the user's network.
                    sqlWhereReg = "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA " &
                                  "FROM idr_idp_redes_7 idr_idp " &
                                  "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  " &
                                  "INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV " &
                                  "WHERE idr_idp.IDREGION In (" & Dev_LstRegiones.SelectedItems(II).ToString.Substring(0, 2) & ")  " &
                                  "and IdUser='" & EscaparComillasSql(UserInfo.IdUser) & "' " & " and  PassUser='" &
                                  EscaparComillasSql(UserInfo.PassUser) & "' and  Product='" & EscaparComillasSql(UserInfo.Product) & "'" &
                                  " and  BbDd='" & EscaparComillasSql(UserInfo.DataBase) & "' and idr_idp.ID_RED=" & UserInfo.idRed & "  and idr_idp.ID_RED=red.ID_RED  ORDER BY provincia.PROVINCIA"
                End If

                ' The result set is read back as the table named "Table". An empty result adds
                ' nothing, and the loop moves on to the next region.
                dsreg = WebDs.MyReader(sqlWhereReg, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                If dsreg.Tables("Table").Rows.Count > 0 Then
                    For III As Integer = 0 To dsreg.Tables("Table").Rows.Count - 1
                        ' PadLeft repeats the two-digit padding on the client, so a value arriving
                        ' as "7" is still compared and stored as "07".
                        existeId = Funciones.ExisteId(dsreg.Tables("Table").Rows(III).Item(0).ToString.PadLeft(2, "0"c), listidRegNac)
                        If existeId = True Then
                            Return True
                        Else
                            listidRegNac.Add(dsreg.Tables("Table").Rows(III).Item(0).ToString.PadLeft(2, "0"c))
                        End If
                    Next
                End If
            Next
            Return False
        Catch ex As Exception
            ' On any error the message is shown and the method returns True, which is the same
            ' value the caller gets when the check above reports a code.
            MsgBox(ex.Message, vbCritical, "Simmix")
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Returns False with zero selected regions and True otherwise. If the Catch runs, it shows a
    ''' box with no text and the function ends without a Return, so VB hands back the Boolean
    ''' default, False.
    ''' </summary>
    Private Function ComprobarRegionesSeleccion() As Boolean
        Try
            If Dev_LstRegiones.SelectedItems.Count = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("", vbCritical, "Simmix")
        End Try
    End Function

    ''' <summary>
    ''' Clears ultimaConsulta and unselects every item of the given list. cargando is True only
    ''' while UnSelectAll runs, so any handler that tests cargando does nothing for this
    ''' programmatic change.
    ''' </summary>
    Private Sub DeseleccionarCombo(ByVal Combo As ListBoxControl)
        ultimaConsulta = ""
        cargando = True
        Combo.UnSelectAll()
        cargando = False
    End Sub
    ''' <summary>
    ''' Resets the selection window to its starting state. It clears totals, empties and refills
    ''' every picker, reloads territory and dates, then applies the default period. The mode flags
    ''' are tested in this order: esInicio writes percentages into the wait form, cargandoConsulta
    ''' steps Export, and esBtnLimpiar steps Export with "Inicializando ventana...". So esInicio
    ''' wins when several are True, and with none set no progress is reported.
    ''' </summary>
    Public Sub LimpiarVentana(Optional ByVal cargandoConsulta As Boolean = False, Optional ByVal esInicio As Boolean = False, Optional ByVal esBtnLimpiar As Boolean = False, Optional ByVal esBatch As Boolean = False, Optional ByVal indice As Integer = 0, Optional ByVal total As Integer = 0)
        Cursor.Current = Cursors.WaitCursor
        limpiando = True
        Dim stepitem As Integer = 1
        ' Nine progress points match the nine esInicio blocks below. Each block computes perc from
        ' the current stepitem before incrementing it, so the descriptions run 11, 22, 33, 44, 56,
        ' 67, 78, 89 and 100 percent. For example, the fifth is 5*100/9 = 55.56, shown as 56.
        Dim MaxitemsStep As Integer = 9
        Dim perc As Double = ((stepitem * 100) / MaxitemsStep)
        ' The wait form opens only outside batch mode. The esInicio branches later write their
        ' descriptions through SplashScreenManager.Default.
        If esBatch = False Then
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            ' The first description reads 11% because perc starts at 1*100/9 before any step is
            ' taken.
            SplashScreenManager.Default.SetWaitFormDescription(Math.Round(perc, 0).ToString & "%")
            SplashScreenManager.Default.SetWaitFormCaption("Pantalla selección...")
        End If

        Dim pass = frmPassCoberturas
        ' On the first load, DoEvents lets the form and wait screen paint before the long work
        ' starts.
        If esInicio Then
            Application.DoEvents()
        End If
        ' cargando and limpiando stay True until the end of the method. Handlers that check them,
        ' such as the year MouseUp handlers, ignore the many selection changes caused by clearing
        ' and refilling the lists.
        cargando = True
        ' Clearing the loaded-query filters and both aggregation strings, and unchecking the two
        ' total buttons with their default icons, removes totals left from any earlier query.
        filtrosConsultaCargada = ""
        agrProducto = ""
        agrTerritorio = ""
        BarTotalProducto.Checked = False
        BarTotalProducto.Glyph = My.Resources.Total_Prod
        BarTotalTerritorio.Checked = False
        BarTotalTerritorio.Glyph = My.Resources.Total_Terr
        ' The territory total is offered only when UserInfo.totalEspaña is True.
        BarTotalTerritorio.Enabled = UserInfo.totalEspaña

        If esInicio Then
            perc = ((stepitem * 100) / MaxitemsStep)
            stepitem = stepitem + 1
            SplashScreenManager.Default.SetWaitFormDescription("Inicio cubo... " & Math.Round(perc, 0).ToString & "%")
        ElseIf cargandoConsulta Then
            If esBatch = True Then
                ' In batch mode the message names the position in the run. For example, indice 3
                ' and total 10 give "Exportando consulta 3 de 10".
                Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Else
                Export.PerformStep("Cargando consulta...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
        ElseIf esBtnLimpiar Then
            Export.PerformStep("Inicializando ventana...")
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If
        ' Lets the UI process pending messages so the progress update is drawn before
        ' MostrarControlesPorProducto runs.
        System.Windows.Forms.Application.DoEvents()

        If esInicio Then
            perc = ((stepitem * 100) / MaxitemsStep)
            stepitem = stepitem + 1
            SplashScreenManager.Default.SetWaitFormDescription("Cargando controles... " & Math.Round(perc, 0).ToString & "%")
        ElseIf cargandoConsulta Then
            If esBatch = True Then
                Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Else
                Export.PerformStep("Cargando consulta...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
        ElseIf esBtnLimpiar Then
            Export.PerformStep("Inicializando ventana...")
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If
        MostrarControlesPorProducto()

        If esInicio Then
            perc = ((stepitem * 100) / MaxitemsStep)
            stepitem = stepitem + 1
            SplashScreenManager.Default.SetWaitFormDescription("Cargando producto... " & Math.Round(perc, 0).ToString & "%")
        ElseIf cargandoConsulta Then
            If esBatch = True Then
                Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Else
                Export.PerformStep("Cargando consulta...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
        ElseIf esBtnLimpiar Then
            Export.PerformStep("Inicializando ventana...")
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If

        ' Every product and territory list is emptied first. CalcularDatos2wm, CalcularDatos4wm
        ' and the territory loaders only add items, so without this step they would repeat entries
        ' on each reset.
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
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_LstCP.Items.Clear()
        ' The municipality filter is disabled and blanked here. Load enables it again only when
        ' Dev_LstMunicipio holds items.
        Dev_txtFiltro.Enabled = False
        Dev_txtFiltro.Text = ""
        ' This product check matches the one in Load that gives the 2wm editions a picker list
        ' starting with Dev_LstLicencias. Only those editions fill the licence and SegCC lists
        ' here.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            CalcularDatos2wm()
        Else
            CalcularDatos4wm()
        End If

        If esInicio Then
            perc = ((stepitem * 100) / MaxitemsStep)
            stepitem = stepitem + 1
            SplashScreenManager.Default.SetWaitFormDescription("Cargando territorio... " & Math.Round(perc, 0).ToString & "%")
        ElseIf cargandoConsulta Then
            If esBatch = True Then
                Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Else
                Export.PerformStep("Cargando consulta...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
        ElseIf esBtnLimpiar Then
            Export.PerformStep("Inicializando ventana...")
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        End If
        ' With idRed "0" the user gets the province list. Otherwise the information tile is
        ' coloured from the HTML colour string TileColor, and the region list is loaded.
        If UserInfo.idRed = "0" Then
            RellenarProvincias()
        Else
            Dim Colortile = ColorTranslator.FromHtml(TileColor)
            App_Informacion.CargarTileSeleccionInfo(Colortile)
            CargarRegiones()
        End If

        With Dev_LstMercado
            ' Runs after CalcularDatos2wm or CalcularDatos4wm has filled the market list, so the
            ' user's markets are chosen from the freshly loaded items.
            Funciones.seleccionarMercadosUsuario(Dev_LstMercado)

            If esInicio Then
                perc = ((stepitem * 100) / MaxitemsStep)
                stepitem = stepitem + 1
                SplashScreenManager.Default.SetWaitFormDescription("Inicializando variables... " & Math.Round(perc, 0).ToString & "%")
            ElseIf cargandoConsulta Then
                If esBatch = True Then
                    Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Else
                    Export.PerformStep("Cargando consulta...")
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                End If
            ElseIf esBtnLimpiar Then
                Export.PerformStep("Inicializando ventana...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If

            InicializarVariablesSeleccion()
            ' Re-enables the two report tiles whose clicks Load wires to InformePumpIn and
            ' InformePumpOut.
            CType(GenerarPumpIn.Tile, TileItem).Enabled = True
            CType(GenerarPumpOut.Tile, TileItem).Enabled = True

            ' NavConcesiones opens TablaResumen through the handler that Load adds.
            NavConcesiones.Enabled = True
            ' The year and month lists must be refilled before SeleccionarFechaPorTipoUser,
            ' because the period methods select items by matching their text.
            CargarFechasMatriculaciones()
            If esInicio Then
                perc = ((stepitem * 100) / MaxitemsStep)
                stepitem = stepitem + 1
                SplashScreenManager.Default.SetWaitFormDescription("Cargando fechas... " & Math.Round(perc, 0).ToString & "%")
            ElseIf cargandoConsulta Then
                If esBatch = True Then
                    Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Else
                    Export.PerformStep("Cargando consulta...")
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                End If
            ElseIf esBtnLimpiar Then
                Export.PerformStep("Inicializando ventana...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
            SeleccionarFechaPorTipoUser()

            If esInicio Then
                perc = ((stepitem * 100) / MaxitemsStep)
                stepitem = stepitem + 1
                SplashScreenManager.Default.SetWaitFormDescription("Inicialiazando entorno... " & Math.Round(perc, 0).ToString & "%")
            ElseIf cargandoConsulta Then
                If esBatch = True Then
                    Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Else
                    Export.PerformStep("Cargando consulta...")
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                End If
            ElseIf esBtnLimpiar Then
                Export.PerformStep("Inicializando ventana...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If
            If esInicio Then
                perc = ((stepitem * 100) / MaxitemsStep)
                stepitem = stepitem + 1
                SplashScreenManager.Default.SetWaitFormDescription("Inicializando selectores cubo... " & Math.Round(perc, 0).ToString & "%")
            ElseIf cargandoConsulta Then
                If esBatch = True Then
                    Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Else
                    Export.PerformStep("Cargando consulta...")
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                End If
            ElseIf esBtnLimpiar Then
                Export.PerformStep("Inicializando ventana...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If

            If esInicio Then
                perc = ((stepitem * 100) / MaxitemsStep)
                stepitem = stepitem + 1
                SplashScreenManager.Default.SetWaitFormDescription("Inicializando selectores cubo... " & Math.Round(perc, 0).ToString & "%")
            ElseIf cargandoConsulta Then
                If esBatch = True Then
                    Export.PerformStep("Exportando consulta " & CStr(indice) & " de " & CStr(total))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Else
                    Export.PerformStep("Cargando consulta...")
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                End If
            ElseIf esBtnLimpiar Then
                Export.PerformStep("Inicializando ventana...")
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            End If

            ' Without points of sale, the dealership group gets a fixed height of 264.
            If Not UserInfo.PuntosVenta Then
                GrpConcesiones.Height = 264
            End If

            ' The window ends on the first tab. The flags are released only here, after all lists
            ' are filled and the period is selected, and then the wait form is closed.
            Dev_TabControl.SelectedTabPageIndex = 0
            cargando = False
            limpiando = False
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm(False)
        End With
    End Sub
    ''' <summary>
    ''' Picks the default period from the contract type and checks the matching bar button, leaving
    ''' the other four unchecked. Diario and Mensual always give the same choice. Semanal and
    ''' Quincenal depend on the data dates. Any other type changes neither the selection nor the
    ''' buttons.
    ''' </summary>
    Private Sub SeleccionarFechaPorTipoUser()
        Select Case UserInfo.tipoContrato
            Case "Diario"
                TiemposMesEnCurso()
                BarMesCurso.Checked = True
                BarMesCerrado.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoCurso.Checked = False
                BarAñoMovil.Checked = False
            Case "Semanal"
                ' Both dates become a month count, year*12+month, so year changes compare
                ' correctly. Month 12 of year Y gives 12Y+12 and month 1 of year Y+1 gives 12Y+13,
                ' so the closed month is chosen. Equal months fall through to the current month.
                ' CDate parses both strings with the current culture.
                If Year(CDate(dateUser.DateDataUser)) * 12 + Month(CDate(dateUser.DateDataUser)) < Year(CDate(dateUser.DiaDatos)) * 12 + Month(CDate(dateUser.DiaDatos)) Then
                    TiemposMesCerrado()
                    BarMesCerrado.Checked = True
                    BarMesCurso.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                Else
                    TiemposMesEnCurso()
                    BarMesCurso.Checked = True
                    BarMesCerrado.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                End If
            Case "Quincenal"
                ' InStr returns 0 when "completo" is absent from the description, which selects
                ' the current month. Any position in the text selects the closed month.
                If InStr(dateUser.DescriptionDateDataUser, "completo") <> 0 Then
                    TiemposMesCerrado()
                    BarMesCerrado.Checked = True
                    BarMesCurso.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                Else
                    TiemposMesEnCurso()
                    BarMesCurso.Checked = True
                    BarMesCerrado.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                End If

            Case "Mensual"
                TiemposMesCerrado()
                BarMesCerrado.Checked = True
                BarMesCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoCurso.Checked = False
                BarAñoMovil.Checked = False
        End Select
    End Sub
    ''' <summary>
    ''' Fills the three lists used by the 2wm editions in one round trip. The SELECT statements are
    ''' joined into one batch, each ending in a space so the next one parses. The code expects the
    ''' results back as Table, Table1 and Table2 in query order.
    ''' </summary>
    Private Sub CalcularDatos2wm()
        Dim strBBDD = ""
        Dim Ds As New DataSet
        Try
            ' Licences are the distinct bodytype values of datos rows whose segmentation row, with
            ' ID_SEG from UserInfo.idSeg inserted unquoted as a number, belongs to one of the
            ' user's markets.
            strBBDD = "Select distinct bodytype as licencias from [" & UserInfo.DataBase & "].dbo.datos d," &
                      "administracionOnline.dbo.usrMercadosOnline m,[" & UserInfo.DataBase & "].dbo.SEG_ID_SEGMENTACIONES s " &
                      " where m.iduser='" & EscaparComillasSql(UserInfo.IdUser) & "' and m.passuser='" & EscaparComillasSql(UserInfo.PassUser) &
                      "' and m.Product='" & EscaparComillasSql(UserInfo.Product) & "' and m.BbDd='" & EscaparComillasSql(UserInfo.DataBase) & "' " &
                      " and s.ID_SEG=" & UserInfo.idSeg & "  AND S.MERCADO=M.MERCADO and s.pricarid=d.pricarid" &
                      " order by 1 "
            ' Markets arrive in posmercado order, and that order is kept when they are added to
            ' Dev_LstMercado.
            strBBDD = strBBDD & "Select mercado from administracionOnline.dbo.usrMercadosOnline where iduser='" & EscaparComillasSql(UserInfo.IdUser) _
                      & "'  and passuser='" & EscaparComillasSql(UserInfo.PassUser) & "' and Product='" & EscaparComillasSql(UserInfo.Product) & "' and BbDd='" &
                      EscaparComillasSql(UserInfo.DataBase) & "' order by posmercado "
            ' SegCC entries are the ids of the user's tramos of type SEGCC, in id order.
            strBBDD = strBBDD & "Select id from administracionOnline.dbo.usrTramosOnline where iduser='" & EscaparComillasSql(UserInfo.IdUser) _
                      & "'  and passuser='" & EscaparComillasSql(UserInfo.PassUser) & "'  and product='" & EscaparComillasSql(UserInfo.Product) & "' and bbdd='" &
                      EscaparComillasSql(UserInfo.DataBase) & "' and tipo='SEGCC' order by id "
            strBBDD = strBBDD &
                      "SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL "
            strBBDD = strBBDD & "where product='" & EscaparComillasSql(UserInfo.Product) & "' order by canal "
            '(62) Tipo personalidad
            strBBDD = strBBDD &
            "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            strBBDD = strBBDD & "where producto='" & EscaparComillasSql(UserInfo.Product) & "' and clave='PFPJ' ORDER BY ID "
            ' Only the first three results are read into lists below.
            Ds = WebDs.MyReader(strBBDD, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            With Dev_LstLicencias
                ' SetSelected(0, False) runs only when rows exist, because index 0 would not exist
                ' in an empty list. It leaves the first item unselected.
                If Ds.Tables("Table").Rows.Count > 0 Then
                    For II As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                        .Items.Add(Ds.Tables("Table").Rows(II).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            With Dev_LstMercado
                If Ds.Tables("Table1").Rows.Count > 0 Then
                    For II As Integer = 0 To Ds.Tables("Table1").Rows.Count - 1
                        .Items.Add(Ds.Tables("Table1").Rows(II).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With
            With Dev_LstSegCC
                If Ds.Tables("Table2").Rows.Count > 0 Then
                    For II As Integer = 0 To Ds.Tables("Table2").Rows.Count - 1
                        .Items.Add(Ds.Tables("Table2").Rows(II).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

        Catch ex As Exception
            ' The error is shown and not rethrown, so LimpiarVentana continues with whatever lists
            ' were filled before the failure.
            MsgBox(ex.Message, vbCritical, "Simmix")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a batch of SELECT statements in one string, sends it with one WebDs.MyReader call,
    ''' and fills Dev_LstMercado from the first result, named Table.
    ''' </summary>
    Private Sub CalcularDatos4wm()
        Dim strBBDD = ""
        Dim Ds As New DataSet
        Try

            strBBDD = "Select mercado from administracionOnline.dbo.usrMercadosOnline where iduser='" & EscaparComillasSql(UserInfo.IdUser) _
                      & "'  and passuser='" & EscaparComillasSql(UserInfo.PassUser) & "' and Product='" & EscaparComillasSql(UserInfo.Product) & "' and BbDd='" &
                      EscaparComillasSql(UserInfo.DataBase) & "' order by posmercado "
            strBBDD = strBBDD &
                      "SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL "
            strBBDD = strBBDD & "where product='" & EscaparComillasSql(UserInfo.Product) & "' order by canal "

            ' galvaliaVO gets this result from edadusado, with idmes converted to int. Every other
            ' product reads the CLAVE rows of claves instead.
            If UserInfo.Product <> "galvaliaVO" Then
                '(3) AÑOS
                strBBDD = strBBDD &
                        "SELECT ID, TIPO FROM administraciononline.dbo.claves "
                strBBDD = strBBDD & "where producto='" & EscaparComillasSql(UserInfo.Product) & "' and clave='CLAVE' ORDER BY ID "
            Else
                strBBDD = strBBDD & "Select convert(int,idmes) as idmes,meses from edadusado order by 1 "
            End If
            '(62) Tipo personalidad
            strBBDD = strBBDD &
            "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            strBBDD = strBBDD & "where producto='" & EscaparComillasSql(UserInfo.Product) & "' and clave='PFPJ' ORDER BY ID "
            '(82) Servicio
            strBBDD = strBBDD &
            "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            strBBDD = strBBDD & "where producto='" & EscaparComillasSql(UserInfo.Product) & "' and clave='SERVICIO' ORDER BY ID "
            '(93)Renting
            strBBDD = strBBDD &
                       "SELECT distinct '' as ID ,RENTING FROM administraciononline.dbo.CANAL_SUBCANAL "
            ' The renting query returns an empty-string ID column beside RENTING, giving it the
            ' same two-column shape as the claves queries.
            strBBDD = strBBDD & "where product='" & EscaparComillasSql(UserInfo.Product) & "' "
            '(89) EFICIENCIA
            strBBDD = strBBDD &
                       "SELECT distinct ID, TIPO FROM administraciononline.dbo.claves "
            strBBDD = strBBDD & "where producto='" & EscaparComillasSql(UserInfo.Product) & "' and clave='EFICIENCIA' ORDER BY ID "

            Ds = WebDs.MyReader(strBBDD, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)

            With Dev_LstMercado
                ' An empty market result leaves the list empty and skips SetSelected.
                If Ds.Tables("Table").Rows.Count > 0 Then
                    For II As Integer = 0 To Ds.Tables("Table").Rows.Count - 1
                        .Items.Add(Ds.Tables("Table").Rows(II).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

        Catch ex As Exception
            ' As in CalcularDatos2wm, the message is shown and the exception is not rethrown.
            MsgBox(ex.Message, vbCritical, "Simmix")
        End Try
    End Sub



#End Region

End Class
