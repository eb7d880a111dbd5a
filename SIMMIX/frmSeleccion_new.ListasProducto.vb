' Keeps a chain of product filter lists on the selection form in step, running from market down
' through segment, brand, model and series to the technical attributes. Each level has a
' Grp*_Click handler for its group box, plus MouseUp and KeyUp handlers for its list. These first
' call RellenarListasProducto for that list, then a DesmarcarListasDesde* helper that calls
' DesmarcarLista on the lists below it. The first three characters of UserInfo.Product pick the
' lists and layout: "2wm" selects a shorter set of lists and enlarges some group boxes, and any
' other prefix selects the full set. The cargando flag, shared with the rest of the form, stops
' the list handlers from acting while it is True.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Calls DesmarcarLista on every list below the market level. When incluida is True, it first
    ''' does the same on the market list itself; group clicks on an empty list pass True, and
    ''' MouseUp passes False. The downstream set depends on the product prefix, so adding a new
    ''' filter list means adding it to each matching branch of every DesmarcarListasDesde* helper.
    ''' </summary>
    Private Sub DesmarcarListasDesdeMercado(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstMercado)
        ' UserInfo.Product must have at least three characters, or Substring throws
        ' ArgumentOutOfRangeException. The same check recurs in most handlers of this file.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            ' The "2wm" set includes SegCC and ends with Modelo. It leaves out ModelYear,
            ' BodyType, Batalla, Traccion, Cambio, PMA, Acabados and Version.
            DesmarcarLista(Me.Dev_LstSegCC)
            DesmarcarLista(Me.Dev_LstSegmento)
            DesmarcarLista(Me.Dev_LstSubSegmento)
            DesmarcarLista(Me.Dev_LstMarca)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstModelo)
        Else
            ' The other products skip SegCC but take the full technical set, including Batalla and
            ' PMA.
            DesmarcarLista(Me.Dev_LstSegmento)
            DesmarcarLista(Me.Dev_LstSubSegmento)
            DesmarcarLista(Me.Dev_LstMarca)
            DesmarcarLista(Me.Dev_LstModelo)
            DesmarcarLista(Me.Dev_LstModelYear)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstBatalla)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPMA)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' Clicking the market group box acts on whether the market list already has items. A filled
    ''' list is reset and its dependents are handled; an empty list is filled with the third
    ''' argument set to True.
    ''' </summary>
    Private Sub GrpMercado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpMercado.Click

        If Me.Dev_LstMercado.Items.Count > 0 Then
            DeseleccionarCombo(Me.Dev_LstMercado)
            ' For "2wm", the third argument False is passed explicitly. Other levels leave it out
            ' in the same situation.
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                RellenarListasProducto("Dev_LstMercado", sender, False)
                DesmarcarListasDesdeMercado(False)
            Else
                ' For other products, the dependent lists are emptied directly through
                ' Items.Clear, with no refill call and no DesmarcarListasDesdeMercado call. SegCC
                ' is cleared here even though the non-"2wm" unmark set does not include it.
                Me.Dev_LstSegCC.Items.Clear()
                Me.Dev_LstSegmento.Items.Clear()
                Me.Dev_LstSubSegmento.Items.Clear()
                Me.Dev_LstMarca.Items.Clear()
                Me.Dev_LstModelo.Items.Clear()
                Me.Dev_LstModelYear.Items.Clear()
                Me.Dev_LstSerieAño.Items.Clear()
                Me.Dev_LstSerieMes.Items.Clear()
                Me.Dev_LstBodyType.Items.Clear()
                Me.Dev_LstNPtas.Items.Clear()
                Me.Dev_LstTraccion.Items.Clear()
                Me.Dev_LstFuel.Items.Clear()
                Me.Dev_LstEmisiones.Items.Clear()
                Me.Dev_LstCC.Items.Clear()
                Me.Dev_LstCV.Items.Clear()
                Me.Dev_LstNumCil.Items.Clear()
                Me.Dev_LstCambio.Items.Clear()
                Me.Dev_LstPeso.Items.Clear()
                Me.Dev_LstPrecio.Items.Clear()
                Me.Dev_LstPromocion.Items.Clear()
                Me.Dev_LstAcabados.Items.Clear()
                Me.Dev_LstVersion.Items.Clear()
            End If
        Else
            ' An empty market list is filled with True, and DesmarcarListasDesdeMercado(True) also
            ' calls DesmarcarLista on the market list itself.
            RellenarListasProducto("Dev_LstMercado", sender, True)
            DesmarcarListasDesdeMercado(True)
        End If
    End Sub

    ''' <summary>
    ''' Keyboard changes take the same path as mouse clicks. The list itself is passed as sender so
    ''' that sender.name resolves, and Nothing is passed for the mouse arguments, so the MouseUp
    ''' handler must never read e.
    ''' </summary>
    Private Sub Dev_LstMercado_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMercado.KeyUp
        Dev_LstMercado_MouseUp(Me.Dev_LstMercado, Nothing)
    End Sub

    ''' <summary>
    ''' Runs only when cargando is False. Because KeyUp forwards here, the same guard covers key
    ''' presses.
    ''' </summary>
    Private Sub Dev_LstMercado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMercado.MouseUp
        If cargando = False Then
            ' sender.name is a late-bound member access on an Object, so it depends on Option
            ' Strict being off. The list's own name tells RellenarListasProducto which level
            ' changed.
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeMercado(False)
        End If
    End Sub

    ''' <summary>
    ''' Has no product branch, so the same downstream set is used for every product. That set
    ''' matches the "2wm" branch below the market level, minus SegCC itself.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSegCC(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstSegCC)
        DesmarcarLista(Me.Dev_LstSegmento)
        DesmarcarLista(Me.Dev_LstSubSegmento)
        DesmarcarLista(Me.Dev_LstMarca)
        DesmarcarLista(Me.Dev_LstSerieAño)
        DesmarcarLista(Me.Dev_LstSerieMes)
        DesmarcarLista(Me.Dev_LstNPtas)
        DesmarcarLista(Me.Dev_LstNumCil)
        DesmarcarLista(Me.Dev_LstFuel)
        DesmarcarLista(Me.Dev_LstCC)
        DesmarcarLista(Me.Dev_LstCV)
        DesmarcarLista(Me.Dev_LstEmisiones)
        DesmarcarLista(Me.Dev_LstPeso)
        DesmarcarLista(Me.Dev_LstPrecio)
        DesmarcarLista(Me.Dev_LstPromocion)
        DesmarcarLista(Me.Dev_LstModelo)
    End Sub

    ''' <summary>
    ''' Same pattern as the market group. Filled list: DeseleccionarCombo, refill without a third
    ''' argument, then unmark dependents only. Empty list: fill with True and also unmark SegCC.
    ''' </summary>
    Private Sub GrpSegCC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSegCC.Click
        If Me.Dev_LstSegCC.Items.Count > 0 Then
            DeseleccionarCombo(Me.Dev_LstSegCC)
            RellenarListasProducto("Dev_LstSegCC", sender)
            DesmarcarListasDesdeSegCC(False)
        Else
            RellenarListasProducto("Dev_LstSegCC", sender, True)
            DesmarcarListasDesdeSegCC(True)
        End If
    End Sub

    ''' <summary>
    ''' Forwards to the MouseUp handler with the list as sender and no mouse arguments.
    ''' </summary>
    Private Sub Dev_LstSegCC_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSegCC.KeyUp
        Dev_LstSegCC_MouseUp(Me.Dev_LstSegCC, Nothing)
    End Sub

    ''' <summary>
    ''' Skipped while cargando is True. Otherwise the list is refilled by name and the lists below
    ''' it are passed to DesmarcarLista, while SegCC itself is not.
    ''' </summary>
    Private Sub Dev_LstSegCC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSegCC.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeSegCC(False)
        End If
    End Sub

    ''' <summary>
    ''' Like the market helper, but starts one level lower: SegCC is never touched, and Segmento is
    ''' included only when incluida is True.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSegmento(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstSegmento)
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Me.Dev_LstSubSegmento)
            DesmarcarLista(Me.Dev_LstMarca)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstModelo)
        Else
            DesmarcarLista(Me.Dev_LstSubSegmento)
            DesmarcarLista(Me.Dev_LstMarca)
            DesmarcarLista(Me.Dev_LstModelo)
            DesmarcarLista(Me.Dev_LstModelYear)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub

    ''' <summary>
    ''' Follows the filled-or-empty pattern of the market group, with Segmento as the level.
    ''' </summary>
    Private Sub GrpSegmento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSegmento.Click
        If Me.Dev_LstSegmento.Items.Count > 0 Then
            DeseleccionarCombo(Me.Dev_LstSegmento)
            RellenarListasProducto("Dev_LstSegmento", sender)
            DesmarcarListasDesdeSegmento(False)
        Else
            RellenarListasProducto("Dev_LstSegmento", sender, True)
            DesmarcarListasDesdeSegmento(True)
        End If
    End Sub

    Private Sub Dev_LstSegmento_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSegmento.KeyUp
        Dev_LstSegmento_MouseUp(Me.Dev_LstSegmento, Nothing)
    End Sub

    ''' <summary>
    ''' Refill first, then unmark dependents, so the downstream lists are reset after
    ''' RellenarListasProducto has run for the changed level.
    ''' </summary>
    Private Sub Dev_LstSegmento_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSegmento.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeSegmento(False)
        End If
    End Sub

    ''' <summary>
    ''' Downstream set starting below SubSegmento. In the "2wm" branch, Modelo is still reset last,
    ''' after the technical lists.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSubsegmento(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstSubSegmento)
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Me.Dev_LstMarca)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstModelo)
        Else
            DesmarcarLista(Me.Dev_LstMarca)
            DesmarcarLista(Me.Dev_LstModelo)
            DesmarcarLista(Me.Dev_LstModelYear)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub

    ''' <summary>
    ''' Reset-or-fill pattern for the subsegment group box.
    ''' </summary>
    Private Sub GrpSubSegmento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSubSegmento.Click

        If Me.Dev_LstSubSegmento.Items.Count > 0 Then
            DeseleccionarCombo(Me.Dev_LstSubSegmento)
            RellenarListasProducto("Dev_LstSubSegmento", sender)
            DesmarcarListasDesdeSubsegmento(False)
        Else
            RellenarListasProducto("Dev_LstSubSegmento", sender, True)
            DesmarcarListasDesdeSubsegmento(True)
        End If

    End Sub

    Private Sub Dev_LstSubSegmento_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSubSegmento.KeyUp
        Dev_LstSubSegmento_MouseUp(Me.Dev_LstSubSegmento, Nothing)

    End Sub

    ''' <summary>
    ''' Unlike the other list handlers, this one passes the literal name "Dev_LstSubSegmento"
    ''' instead of sender.name. The result is the same because KeyUp also sends this list.
    ''' </summary>
    Private Sub Dev_LstSubSegmento_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSubSegmento.MouseUp
        If cargando = False Then

            RellenarListasProducto("Dev_LstSubSegmento", sender)
            DesmarcarListasDesdeSubsegmento(False)
        End If
    End Sub

    ''' <summary>
    ''' Downstream of brand. The "2wm" branch starts at SerieAño, and the other branch starts at
    ''' Modelo, then ModelYear.
    ''' </summary>
    Private Sub DesmarcarListasDesdeMarca(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstMarca)

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstModelo)
        Else
            DesmarcarLista(Me.Dev_LstModelo)
            DesmarcarLista(Me.Dev_LstModelYear)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub

    ''' <summary>
    ''' Reset-or-fill pattern for the brand group box.
    ''' </summary>
    Private Sub GrpMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpMarca.Click

        If Me.Dev_LstMarca.Items.Count > 0 Then
            DeseleccionarCombo(Me.Dev_LstMarca)
            RellenarListasProducto("Dev_LstMarca", sender)
            DesmarcarListasDesdeMarca(False)

        Else
            RellenarListasProducto("Dev_LstMarca", sender, True)
            DesmarcarListasDesdeMarca(True)
        End If

    End Sub

    ''' <summary>
    ''' Opens the grouping dialog on the VB default instance, setting tipoAgrupado to "MARCAS"
    ''' before the modal ShowDialog call.
    ''' </summary>
    Private Sub btnIMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmAgrupadosMarcas.StartPosition = FormStartPosition.CenterScreen
        frmAgrupadosMarcas.tipoAgrupado = "MARCAS"
        frmAgrupadosMarcas.ShowDialog()
        ' Disposing after the modal dialog closes releases the default instance. The next access
        ' to frmAgrupadosMarcas through the default instance creates a new form, so tipoAgrupado
        ' must be set again each time.
        frmAgrupadosMarcas.Dispose()
    End Sub

    Private Sub Dev_LstMarca_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMarca.KeyUp
        Dev_LstMarca_MouseUp(Me.Dev_LstMarca, Nothing)

    End Sub

    ''' <summary>
    ''' Brand list changes refill by name and then reset the lists below brand, without touching the
    ''' brand list.
    ''' </summary>
    Private Sub Dev_LstMarca_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMarca.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeMarca(False)
        End If
    End Sub

    ''' <summary>
    ''' The mouse button decides the action: right opens the favourite-brands dialog, left applies
    ''' the user's favourites, and any other button does nothing.
    ''' </summary>
    Private Sub btnMarcasFavoritas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMarcasFavoritas.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The favourites form is shown modally and not disposed here, so the same default
            ' instance is reused on later right-clicks.
            frmMarcasFavoritas.ShowDialog()
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Forwards the original sender and mouse arguments unchanged.
            SeleccionarMarcasFavoritasUsuario(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' For "2wm", only Modelo itself can be unmarked here, and only when incluida is True. In that
    ''' product, Modelo sits at the end of the other levels' sets rather than above other lists.
    ''' </summary>
    Private Sub DesmarcarListasDesdeModelo(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstModelo)
        If Not UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Me.Dev_LstModelYear)
            DesmarcarLista(Me.Dev_LstSerieAño)
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub

    ''' <summary>
    ''' For "2wm", a width of 170 marks the group box as already enlarged, so the click works as a
    ''' two-state toggle. For other products, the usual reset-or-fill pattern applies.
    ''' </summary>
    Private Sub GrpModelo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpModelo.Click

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            ' First click: MostrarControlesPorProducto runs before the resize, then the box is
            ' placed at (640, 8) and sized 170 by 265. This is the slot used by the other enlarged
            ' group boxes.
            If Not Me.GrpModelo.Size.Width = 170 Then
                MostrarControlesPorProducto()

                With GrpModelo
                    .Size = New Size(170, 265)
                    .Location = New Point(640, 8)
                End With
                ' The list is filled only if it is still empty, so enlarging again keeps existing
                ' items.
                If Me.Dev_LstModelo.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstModelo", sender, True)
                    ' DesmarcarLista runs on Modelo twice here: once directly, and once through
                    ' DesmarcarListasDesdeModelo(True). In "2wm" that helper does nothing else.
                    DesmarcarLista(Me.Dev_LstModelo)
                    DesmarcarListasDesdeModelo(True)
                End If

            Else
                ' Click on an already enlarged box: unmark Modelo, then VaciarListas for it. The
                ' size and location are left unchanged.
                DesmarcarLista(Me.Dev_LstModelo)
                VaciarListas("Dev_LstModelo")
                DesmarcarListasDesdeModelo(True)
            End If
        Else
            ' Other products: a filled list is reset and refilled, and an empty one is filled with
            ' True. The lists from ModelYear to Version are then unmarked.
            If Me.Dev_LstModelo.Items.Count > 0 Then
                DeseleccionarCombo(Me.Dev_LstModelo)
                RellenarListasProducto("Dev_LstModelo", sender)
                DesmarcarListasDesdeModelo(False)
            Else
                RellenarListasProducto("Dev_LstModelo", sender, True)
                DesmarcarListasDesdeModelo(True)
            End If
        End If

    End Sub

    Private Sub Dev_LstModelo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstModelo.KeyUp
        Dev_LstModelo_MouseUp(Me.Dev_LstModelo, Nothing)
    End Sub

    ''' <summary>
    ''' Model list changes refill by name, then unmark downstream. Under "2wm" the helper with False
    ''' does nothing.
    ''' </summary>
    Private Sub Dev_LstModelo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstModelo.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeModelo(False)
        End If
    End Sub

    ''' <summary>
    ''' When incluida is True, the list unmarked first is ModelYear, not SerieAño. It always unmarks
    ''' both series lists and the full technical set, Batalla and PMA included, with no product
    ''' branch.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSerie(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstModelYear)
        DesmarcarLista(Me.Dev_LstSerieAño)
        DesmarcarLista(Me.Dev_LstSerieMes)
        DesmarcarLista(Me.Dev_LstBodyType)
        DesmarcarLista(Me.Dev_LstBatalla)
        DesmarcarLista(Me.Dev_LstNPtas)
        DesmarcarLista(Me.Dev_LstTraccion)
        DesmarcarLista(Me.Dev_LstFuel)
        DesmarcarLista(Me.Dev_LstEmisiones)
        DesmarcarLista(Me.Dev_LstCC)
        DesmarcarLista(Me.Dev_LstCV)
        DesmarcarLista(Me.Dev_LstNumCil)
        DesmarcarLista(Me.Dev_LstCambio)
        DesmarcarLista(Me.Dev_LstPeso)
        DesmarcarLista(Me.Dev_LstPMA)
        DesmarcarLista(Me.Dev_LstPrecio)
        DesmarcarLista(Me.Dev_LstPromocion)
        DesmarcarLista(Me.Dev_LstAcabados)
        DesmarcarLista(Me.Dev_LstVersion)
    End Sub

    ''' <summary>
    ''' Has no effect under "2wm", since the whole body is inside the non-"2wm" check.
    ''' </summary>
    Private Sub GrpModelYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpModelYear.Click
        If Not UserInfo.Product.Substring(0, 3) = "2wm" Then
            ' A width of 170 means the three series boxes are already laid out. A later click
            ' resets ModelYear, refills it, and unmarks ModelYear and everything below it through
            ' the True argument.
            If Me.GrpModelYear.Size.Width = 170 Then
                DeseleccionarCombo(Me.Dev_LstModelYear)
                RellenarListasProducto("Dev_LstModelYear", sender)
                DesmarcarListasDesdeSerie(True)
            Else
                MostrarControlesPorProducto()
                ' The three boxes stack in the same column as the enlarged boxes. Each is 87 high,
                ' at y = 8, 97 and 186, which leaves 2-pixel gaps; the last ends at 186 + 87 = 273
                ' = 8 + 265, matching one enlarged 265-high box.
                With GrpModelYear
                    .Text = "Model Year"
                    .Size = New Size(170, 87)
                    .Location = New Point(640, 8)
                End With
                With GrpSerieAño
                    .Visible = True
                    .Size = New Size(170, 87)
                    .Location = New Point(640, 97)
                End With
                With GrpSerieMes
                    .Visible = True
                    .Size = New Size(170, 87)
                    .Location = New Point(640, 186)
                End With
                ' Like the model group, the list is filled on the first layout only when it has no
                ' items.
                If Me.Dev_LstModelYear.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstModelYear", sender, True)
                    DesmarcarListasDesdeSerie(True)
                End If
            End If
        End If
    End Sub

    Private Sub Dev_LstModelYear_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstModelYear.KeyUp
        Dev_LstModelYear_MouseUp(Me.Dev_LstModelYear, Nothing)
    End Sub

    ''' <summary>
    ''' Same guarded refill and unmark as the other lists, passing False so ModelYear itself is not
    ''' unmarked. The extra Refresh forces the form to repaint after the downstream lists change.
    ''' </summary>
    Private Sub Dev_LstModelYear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstModelYear.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeSerie(False)
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Unmarks the lists below SerieAño. Under "2wm" the set includes Modelo, because model comes
    ''' after series in that product's order.
    ''' </summary>
    Private Sub DesmarcarListasSerieAño(ByVal incluida As Boolean)
        If incluida = True Then DesmarcarLista(Me.Dev_LstSerieAño)

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstModelo)
        Else
            DesmarcarLista(Me.Dev_LstSerieMes)
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub

    ''' <summary>
    ''' For "2wm", the width-170 toggle is the same as in GrpModelo_Click, and a first click places
    ''' the box in the 170 by 265 slot at (640, 8).
    ''' </summary>
    Private Sub GrpSerieAño_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSerieAño.Click
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            If Not Me.GrpSerieAño.Size.Width = 170 Then
                MostrarControlesPorProducto()

                With GrpSerieAño
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 265)
                End With
                If Me.Dev_LstSerieAño.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstSerieAño", sender, True)
                    DesmarcarLista(Me.Dev_LstSerieAño)
                    DesmarcarListasSerieAño(True)
                End If

            Else
                DesmarcarLista(Me.Dev_LstSerieAño)
                VaciarListas("Dev_LstSerieAño")
                DesmarcarListasSerieAño(True)
            End If
        Else
            ' For other products, every click unmarks and refills SerieAño with True, however many
            ' items it has, then unmarks the lists below it.
            DesmarcarLista(Me.Dev_LstSerieAño)
            RellenarListasProducto("Dev_LstSerieAño", sender, True)
            DesmarcarListasSerieAño(True)
        End If

    End Sub

    Private Sub Dev_LstSerieAño_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSerieAño.KeyUp
        Dev_LstSerieAño_MouseUp(Me.Dev_LstSerieAño, Nothing)
    End Sub

    ''' <summary>
    ''' A list change refills by name, then unmarks the lists below SerieAño, while the year list
    ''' keeps its marks.
    ''' </summary>
    Private Sub Dev_LstSerieAño_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSerieAño.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasSerieAño(False)
        End If
    End Sub

    ''' <summary>
    ''' Takes no incluida flag, so it never unmarks SerieMes. Callers that need that call
    ''' DesmarcarLista on SerieMes themselves before using this helper.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSerieMes()

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstModelo)
        Else
            DesmarcarLista(Me.Dev_LstBodyType)
            DesmarcarLista(Me.Dev_LstNPtas)
            DesmarcarLista(Me.Dev_LstTraccion)
            DesmarcarLista(Me.Dev_LstFuel)
            DesmarcarLista(Me.Dev_LstEmisiones)
            DesmarcarLista(Me.Dev_LstCC)
            DesmarcarLista(Me.Dev_LstCV)
            DesmarcarLista(Me.Dev_LstNumCil)
            DesmarcarLista(Me.Dev_LstCambio)
            DesmarcarLista(Me.Dev_LstPeso)
            DesmarcarLista(Me.Dev_LstPrecio)
            DesmarcarLista(Me.Dev_LstPromocion)
            DesmarcarLista(Me.Dev_LstAcabados)
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub

    ''' <summary>
    ''' For "2wm", this is the same enlarge-or-reset toggle as the model and year boxes. For other
    ''' products, each click unmarks, empties and refills the month list.
    ''' </summary>
    Private Sub GrpSerieMes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpSerieMes.Click
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            If Not GrpSerieMes.Width = 170 Then
                MostrarControlesPorProducto()
                With GrpSerieMes
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 265)
                    ' The fill check sits inside the With block but runs only once, after the
                    ' resize, and only when the month list is empty.
                    If Me.Dev_LstSerieMes.Items.Count <= 0 Then
                        RellenarListasProducto("Dev_LstSerieMes", sender, True)
                        DesmarcarLista(Me.Dev_LstSerieMes)
                        DesmarcarListasDesdeSerieMes()
                    End If
                End With
            Else
                'DESMARCAR LISTAS
                DesmarcarLista(Me.Dev_LstSerieMes)
                VaciarListas("Dev_LstSerieMes")
                DesmarcarListasDesdeSerieMes()
            End If
        Else
            ' Under other products the refill has no third argument, unlike the empty-list fills
            ' elsewhere, which pass True.
            DesmarcarLista(Me.Dev_LstSerieMes)
            VaciarListas("Dev_LstSerieMes")
            RellenarListasProducto("Dev_LstSerieMes", sender)
            DesmarcarListasDesdeSerieMes()
        End If
    End Sub

    Private Sub Dev_LstSerieMes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSerieMes.KeyUp
        Dev_LstSerieMes_MouseUp(Me.Dev_LstSerieMes, Nothing)
    End Sub

    ''' <summary>
    ''' Month list changes refill by name, then reset only the lists below SerieMes, because the
    ''' helper never unmarks SerieMes itself.
    ''' </summary>
    Private Sub Dev_LstSerieMes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSerieMes.MouseUp
        If cargando = False Then
            RellenarListasProducto(sender.name, sender)
            DesmarcarListasDesdeSerieMes()
        End If
    End Sub

End Class
