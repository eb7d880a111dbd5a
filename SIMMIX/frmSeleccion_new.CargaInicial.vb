' Sets up the selection form when it loads and reacts when it closes, and rebuilds the month lists
' when a year is picked. On load it adds the help popup item and picks the list of field names by
' product. It then fills the status-bar captions and builds the report popup menus according to
' the user's access flags. Last, it enables the geographic groups that the user's breakdown flags
' allow. On close it clears the open-form flag and runs the segmentation and network refreshes.
' Each year list handler fills its month list within the data range, or within the forecast range
' when forecasts are active.
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.Spreadsheet
Imports DevExpress.PivotGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils.DragDrop

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Overlays a waiting panel on the given control and returns its handle, which the caller must
    ''' later pass to CloseProgressPanel. The options set a dark gray color and a 64-by-64 size.
    ''' </summary>
    Private Function ShowProgressPanel(obj as Control) As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle
        Return DevExpress.XtraSplashScreen.SplashScreenManager.ShowOverlayForm(obj, New DevExpress.XtraSplashScreen.OverlayWindowOptions(True, True, Drawing.Color.DarkGray, Nothing, 0.3, Nothing, Nothing, "Office 2019 Colorful", Nothing, 100, New Drawing.Size(64, 64)))
    End Function

    Private Sub CloseProgressPanel(ByVal handle As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle)
        ' A Nothing handle is skipped, so the caller can close without checking whether a panel
        ' was ever shown.
        If handle IsNot Nothing Then
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseOverlayForm(handle)
        End If
    End Sub

    Private Sub frmSeleccion_new_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Both Disposed and FormClosed clear the flag, so it is reset whichever event happens.
        FormsOpen.Seleccion = False
    End Sub

    Private Sub frmSeleccion_new_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The flag is cleared before the two refreshes run, so it is already False while
        ' segmentation and network data are updated.
        FormsOpen.Seleccion = False

        ActualizarDatosSegmentación()
        ActualizarDatosRed()

    End Sub

    Private Sub AbrirfrmAyuda()
        Dim x, y As Long
        x = 839
        y = 742

        ' Fixes the help window at 839 by 742, centred on this form, before it is shown.
        frmAyuda.Width = x
        frmAyuda.Height = y
        frmAyuda.StartPosition = FormStartPosition.CenterParent

        frmAyuda.tipo = "IncrementoDiarioNormalizado"

        ' ShowDialog blocks until the help window closes, so Dispose runs only after the user is
        ' done with it.
        frmAyuda.ShowDialog(Me)
        frmAyuda.Dispose()
    End Sub

    Private Sub frmSeleccion_new_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Set first, before anything that can throw, so the flag is True even if a later step
            ' fails into the empty Catch.
            FormsOpen.Seleccion = True

            Dim btnAyuda As New BarButtonItem
            ' Existing links are cleared before the help item is added, so the popup holds just
            ' this one entry.
            PopMenu.ItemLinks.Clear()
            btnAyuda.Name = "Ayuda"
            btnAyuda.Caption = "Ayuda"
            AddHandler btnAyuda.ItemClick,
            Sub(s, args)
                AbrirfrmAyuda()
            End Sub

            PopMenu.AddItem(btnAyuda)

            ' Comma-separated names of the selection lists, 25 in all. The "2wm" branch replaces
            ' this with 23 names: it adds Dev_LstLicencias, drops Dev_LstBatalla, Dev_LstPMA and
            ' Dev_LstAcabados, and uses a different order.
            lstList = "Dev_LstMercado,Dev_LstSegCC,Dev_LstSegmento,Dev_LstSubSegmento,Dev_LstMarca,Dev_LstModelo,Dev_LstModelYear,Dev_LstSerieAño,Dev_LstSerieMes,Dev_LstBodyType,Dev_LstBatalla,Dev_LstNPtas,Dev_LstTraccion,Dev_LstFuel,Dev_LstEmisiones,Dev_LstCC,Dev_LstNumCil,Dev_LstCV,Dev_LstCambio,Dev_LstPeso,Dev_LstPMA,Dev_LstPrecio,Dev_LstPromocion,Dev_LstAcabados,Dev_LstVersion"

            ' Substring(0, 3) throws if Product is shorter than three characters, which lands in
            ' the empty Catch. "galvaliaVO" does not match this prefix and falls through to the ElseIf.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then

                lstList = "Dev_LstLicencias,Dev_LstMercado,Dev_LstSegCC,Dev_LstSegmento,Dev_LstSubSegmento,Dev_LstMarca,Dev_LstSerieAño,Dev_LstSerieMes,Dev_LstNPtas,Dev_LstNumCil,Dev_LstFuel,Dev_LstCC,Dev_LstCV,Dev_LstEmisiones,Dev_LstPeso,Dev_LstPrecio,Dev_LstPromocion,Dev_LstModelo,Dev_LstBodyType,Dev_LstTraccion,Dev_LstCambio,Dev_LstModelYear,Dev_LstVersion"

            ElseIf UserInfo.Product = "galvaliaVO" Then
                Dev_TabCanales.Text = "Selección de canales y edad usado"
            End If

            MostrarControlesPorProducto()
            '/////////////////Logo

            Logo.Image = CargarLogo()
            Logo.Visible = True

            '////////////// BarItems

            BarRed.Caption = "Red: " + UserInfo.RedName

            BarSeg.Caption = "Segmentación: " + UserInfo.SegmName

            ' The data-until caption is copied from the text of frmPass_new.lcDatosHasta. For
            ' "galvaliaVO" it is then replaced by dateUser.DescriptionDateDataUser.
            BarDataUntil.Caption = frmPass_new.lcDatosHasta.Text

            If UserInfo.Product = "galvaliaVO" Then
                BarDataUntil.Caption = dateUser.DescriptionDateDataUser
            End If

            BarUser.Caption = "User: " + UserInfo.IdUser

            '/////////////User ////////////////

            If (UserInfo.AccesoVentasSeleccion = True) Then

                Dim btnDetallado As New BarButtonItem
                Dim btnResumen As BarButtonItem

                PopVentas.ItemLinks.Clear()
                btnDetallado.Name = "InfResumido"
                btnDetallado.Caption = "Informe Resumido"
                AddHandler btnDetallado.ItemClick,
                Sub(s, args)
                    InformeResumidoDev()
                End Sub
                PopVentas.AddItem(btnDetallado)

                Dim btnDetOtros As New BarButtonItem
                btnDetOtros.Name = "InfDetallado"
                btnDetOtros.Caption = "Ventas de otros en su area (Pump In)"
                ' btnResumen is reused as a holder for the second and fourth items. Each
                ' AddHandler binds to the object assigned just before it, so each button keeps its
                ' own handler.
                btnResumen = btnDetOtros
                AddHandler btnResumen.ItemClick,
                Sub(s, args)
                    InformeDetalladoDev()
                End Sub
                PopVentas.AddItem(btnResumen)

                Dim btnVentasSuyas As New BarButtonItem
                btnVentasSuyas.Name = "InfDetOtros"
                btnVentasSuyas.Caption = "Ventas suyas fuera (Pump Out)"
                AddHandler btnVentasSuyas.ItemClick,
                Sub(s, args)
                    InformeDetOtrosDev()
                End Sub
                PopVentas.AddItem(btnVentasSuyas)

                Dim btnResumenConcesiones As New BarButtonItem
                btnResumenConcesiones.Name = "Resumen"
                btnResumenConcesiones.Caption = "Resumen de Concesiones"
                btnResumen = btnResumenConcesiones
                AddHandler btnResumen.ItemClick,
                Sub(s, args)
                    TablaResumen()
                End Sub
                PopVentas.AddItem(btnResumen)

            Else
                BarBtnVentas.Enabled = False
            End If

            ' With modified-network report access, three items are added, one per wrapper below.
            ' Without access, only the report button is disabled.
            If (UserInfo.AcessoInformeRedModificada = True) Then

                Dim btnInfTotal As New BarButtonItem
                Dim btnInfTotRenting, btnInfTotNoRenting As BarButtonItem

                PopInformeRedModificada.ItemLinks.Clear()
                btnInfTotal.Name = "InfTotalRedModificada"
                btnInfTotal.Caption = "Informe Total"
                AddHandler btnInfTotal.ItemClick,
                Sub(s, args)
                    InfTotalRedModificada()
                End Sub
                PopInformeRedModificada.AddItem(btnInfTotal)

                Dim btnInfTotNR As New BarButtonItem
                btnInfTotNR.Name = "InfTotal-Renting"
                btnInfTotNR.Caption = "Informe Total - Renting"
                btnInfTotRenting = btnInfTotNR
                AddHandler btnInfTotRenting.ItemClick,
                Sub(s, args)
                    InfTotalRedModificadaMenosRenting()
                End Sub
                PopInformeRedModificada.AddItem(btnInfTotRenting)

                Dim btnInfTotNoR As New BarButtonItem
                btnInfTotNoR.Name = "InfTotal-NoRenting"
                btnInfTotNoR.Caption = "Informe Total - NO Renting"
                btnInfTotNoRenting = btnInfTotNoR
                AddHandler btnInfTotNoRenting.ItemClick,
                Sub(s, args)
                    InfTotalRedModificadaMenosNoRenting()
                End Sub
                PopInformeRedModificada.AddItem(btnInfTotNoRenting)

            Else
                btnInformeRedModificada.Enabled = False
            End If

            ' btnPob is only ever enabled here, never disabled, so without the flag it stays as
            ' the designer left it.
            If UserInfo.accesoCuboPoblacion = True Then
                btnPob.Enabled = True
            End If

            CargarTema(Me)
            ' DoEvents lets the theme applied by CargarTema be processed before the panel palette
            ' is set from UserInfo.TemaActual.
            Application.DoEvents()

            NuiPanel1.Palette.Scheme = UserInfo.TemaActual

            LimpiarVentana(False, True)

            ' Enabling is nested. Province needs desgloseProvincial. Municipality and postal code
            ' also need desgloseMuniCp. The five network groups need desgloseProvincial, redes and
            ' an idRed other than "0".
            If UserInfo.desgloseProvincial = True Then

                GrpProvincia.Enabled = True

                If UserInfo.desgloseMuniCp = True Then
                    GrpMunicipio.Enabled = True
                    GrpCP.Enabled = True
                    ' The filter box is enabled only if the municipality list already has items at
                    ' this point in loading.
                    Dev_txtFiltro.Enabled = Dev_LstMunicipio.Items.Count > 0
                    Dev_lblFiltro.Enabled = True
                End If

                If UserInfo.redes = True Then

                    If UserInfo.idRed <> "0" Then

                        GrpRegiones.Enabled = True
                        GrpAM.Enabled = True
                        GrpZonas.Enabled = True
                        GrpConcesiones.Enabled = True
                        grpPtosVenta.Enabled = True

                    End If

                End If

            End If

            If UserInfo.accesoPrevisiones = False Then
                chkPrevisiones.Visibility = BarItemVisibility.Never
            Else
                chkPrevisiones.Visibility = BarItemVisibility.Always
            End If


        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Each of the three wrappers stores its report name in informe and then calls
    ''' barBtnGenerarDev_ItemClick. It passes that same name as the sender and Nothing as the event
    ''' arguments.
    ''' </summary>
    Private Sub InfTotalRedModificada()
        informe = "InfTotalRedModificada"
        barBtnGenerarDev_ItemClick("InfTotalRedModificada", Nothing)
    End Sub

    Private Sub InfTotalRedModificadaMenosRenting()
        informe = "InfTotalRedModificadaMenosRenting"
        barBtnGenerarDev_ItemClick("InfTotalRedModificadaMenosRenting", Nothing)
    End Sub
    Private Sub InfTotalRedModificadaMenosNoRenting()
        informe = "InfTotalRedModificadaMenosNoRenting"
        barBtnGenerarDev_ItemClick("InfTotalRedModificadaMenosNoRenting", Nothing)
    End Sub
    ''' <summary>
    ''' Unchecks all seven preset period items. It is called whenever a year is chosen by hand, so
    ''' no preset stays checked beside a custom range.
    ''' </summary>
    Private Sub BtnTiemposAcero()
        BarMesCerrado.Checked = False
        BarMesCurso.Checked = False
        BarAñoCerrado.Checked = False
        BarAñoCurso.Checked = False
        BarAñoMovil.Checked = False
        BarHastaHoy.Checked = False
        BarHastaMesCerrado.Checked = False
    End Sub
    Private Sub Dev_LstAñoDesde_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAñoDesde.KeyUp
        ' The keyboard path reuses the mouse handler and passes Nothing for its MouseEventArgs.
        ' The handler never reads e, so this is harmless.
        Dev_LstAñoDesde_MouseUp(Dev_LstAñoDesde, Nothing)
    End Sub

    Private Sub Dev_LstAñoDesde_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAñoDesde.MouseUp

        ' While Cargando is True, year clicks change neither the month list, ultimaConsulta nor
        ' the preset checks.
        If Cargando = False Then

            ultimaConsulta = ""

            BtnTiemposAcero()

            ' With no year selected, the month list is left as it was. Otherwise it is cleared and
            ' refilled from the first selected year only.
            If Dev_LstAñoDesde.SelectedItems.Count <> 0 Then

                Dev_LstMesDesde.Items.Clear()

                ' Forecast mode uses the *Prev bounds; otherwise the same three cases run against
                ' AñoDesde/MesDesde and AñoHasta/MesHasta.
                If isPrevisiones Then
                    ' The start-year case is tested first. When the start year is also the end
                    ' year, months are bounded on both sides. Example: 2021 from month 3 to 2021
                    ' month 6 lists months 3 through 6.
                    If Dev_LstAñoDesde.SelectedItems(0).ToString() = UserInfo.AñoDesdePrev Then
                        For i As Integer = 0 To 11
                            If i + 1 >= UserInfo.MesDesdePrev AndAlso (UserInfo.AñoDesdePrev <> UserInfo.AñoHastaPrev OrElse i + 1 <= UserInfo.MesHastaPrev) Then
                                ' MesDesdeNumero gets the 1-based month number, because the loop
                                ' index runs from 0 to 11.
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf Dev_LstAñoDesde.SelectedItems(0).ToString() < UserInfo.AñoHastaPrev Then
                        For i As Integer = 0 To 11
                            Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf Dev_LstAñoDesde.SelectedItems(0).ToString() = UserInfo.AñoHastaPrev Then
                        For i As Integer = 0 To 11
                            If i + 1 <= UserInfo.MesHastaPrev Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                Else
                    If Dev_LstAñoDesde.SelectedItems(0).ToString() = UserInfo.AñoDesde Then
                        For i As Integer = 0 To 11
                            If i + 1 >= UserInfo.MesDesde AndAlso (UserInfo.AñoDesde <> UserInfo.AñoHasta OrElse i + 1 <= UserInfo.MesHasta) Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf Dev_LstAñoDesde.SelectedItems(0).ToString() < UserInfo.AñoHasta Then
                        For i As Integer = 0 To 11
                            Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf Dev_LstAñoDesde.SelectedItems(0).ToString() = UserInfo.AñoHasta Then
                        For i As Integer = 0 To 11
                            If i + 1 <= UserInfo.MesHasta Then
                                Dev_LstMesDesde.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Dev_LstAñoHasta_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAñoHasta.KeyUp
        ' The keyboard path reuses the mouse handler, as for the start year.
        Dev_LstAñoHasta_MouseUp(Dev_LstAñoHasta, Nothing)
    End Sub

    ''' <summary>
    ''' Mirrors the start-year handler but fills Dev_LstMesHasta. It applies the same range limits,
    ''' so the end-month choices match the start-month choices for the same year.
    ''' </summary>
    Private Sub Dev_LstAñoHasta_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAñoHasta.MouseUp

        If Cargando = False Then

            ultimaConsulta = ""

            ' Choosing an end year also clears ultimaConsulta and unchecks the presets, as
            ' choosing a start year does.
            BtnTiemposAcero()

            If Dev_LstAñoHasta.SelectedItems.Count <> 0 Then

                Dev_LstMesHasta.Items.Clear()

                If isPrevisiones Then
                    If Dev_LstAñoHasta.SelectedItems(0).ToString() = UserInfo.AñoDesdePrev Then
                        For i As Integer = 0 To 11
                            If i + 1 >= UserInfo.MesDesdePrev AndAlso (UserInfo.AñoDesdePrev <> UserInfo.AñoHastaPrev OrElse i + 1 <= UserInfo.MesHastaPrev) Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf Dev_LstAñoHasta.SelectedItems(0).ToString() < UserInfo.AñoHastaPrev Then
                        For i As Integer = 0 To 11
                            Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf Dev_LstAñoHasta.SelectedItems(0).ToString() = UserInfo.AñoHastaPrev Then
                        For i As Integer = 0 To 11
                            If i + 1 <= UserInfo.MesHastaPrev Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                Else
                    ' The same three cases apply with the non-forecast bounds. A start year equal
                    ' to the end year lists only MesDesde through MesHasta.
                    If Dev_LstAñoHasta.SelectedItems(0).ToString() = UserInfo.AñoDesde Then
                        For i As Integer = 0 To 11
                            If i + 1 >= UserInfo.MesDesde AndAlso (UserInfo.AñoDesde <> UserInfo.AñoHasta OrElse i + 1 <= UserInfo.MesHasta) Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    ElseIf Dev_LstAñoHasta.SelectedItems(0).ToString() < UserInfo.AñoHasta Then
                        For i As Integer = 0 To 11
                            Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                        Next
                    ElseIf Dev_LstAñoHasta.SelectedItems(0).ToString() = UserInfo.AñoHasta Then
                        For i As Integer = 0 To 11
                            If i + 1 <= UserInfo.MesHasta Then
                                Dev_LstMesHasta.Items.Add(MesDesdeNumero(i + 1))
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub

End Class
