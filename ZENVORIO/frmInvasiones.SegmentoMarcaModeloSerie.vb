' Drives a chain of filter lists on the form (segment, sub-segment, brand, model, model year,
' series year and month, body type, doors and further vehicle attributes), where each list
' constrains the ones after it. For each level, a group-box click handler fills or toggles its
' list, a MouseUp handler refills lists from the user's current choice, and a KeyUp handler reuses
' that MouseUp path. After any change, a DesmarcarListasDesde* routine unmarks every list that
' depends on the changed one. The order of that chain depends on UserInfo.Product: for "2wm" and
' "2wm_2012" several lists are never touched and Modelo sits at the end of the chain. All handlers
' share the form-level cargando flag and the width-170 layout state of the group boxes.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel
Imports System.Windows.Forms


Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Unmarks every list downstream of the segment list, and the segment list itself only when
    ''' incluida is True. Callers pass True when they have just filled the list in its empty state,
    ''' and False when the user's selection in it must be kept.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSegmento(ByVal incluida As Boolean)
        If incluida Then
            DesmarcarLista(Me.Dev_LstSegmento)
        End If

        ' The two "2wm" product values use a shorter chain. It has no ModelYear, BodyType,
        ' Traccion, Cambio or Version lists, and Modelo is unmarked last because it comes after
        ' the attribute lists. Every other product value clears the full chain in Case Else.
        Select Case UserInfo.Product
            Case "2wm", "2wm_2012"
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
            Case Else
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
                DesmarcarLista(Me.Dev_LstVersion)
        End Select
    End Sub
    ''' <summary>
    ''' A group click either resets an existing list or loads an empty one. When the list has items,
    ''' its selection is dropped and lists are refilled from the group box, while the segment list
    ''' keeps its contents. When the list is empty, it is filled with the extra True argument and
    ''' then unmarked along with everything below it.
    ''' </summary>
    Private Sub GrpSegmento_Click(sender As Object, e As EventArgs) Handles GrpSegmento.Click
        If Me.Dev_LstSegmento.Items.Count > 0 Then
            DeseleccionarCombo(Dev_LstSegmento)
            ' Here sender is the GrpSegmento group box, not the list, so the list name is passed
            ' as a literal instead of read from sender.
            RellenarListasProducto("Dev_LstSegmento", sender)
            DesmarcarListasDesdeSegmento(False)
        Else
            RellenarListasProducto("Dev_LstSegmento", sender, True)
            DesmarcarListasDesdeSegmento(True)
        End If
    End Sub
    ''' <summary>
    ''' Keyboard navigation runs the same refill-and-clear path as a mouse release. Nothing is
    ''' passed for the mouse arguments, and the MouseUp handler never reads them.
    ''' </summary>
    Private Sub Dev_LstSegmento_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstSegmento.KeyUp
        Dev_LstSegmento_MouseUp(Dev_LstSegmento, Nothing)
    End Sub
    Private Sub Dev_LstSegmento_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstSegmento.MouseUp
        ' While cargando is True, this handler does nothing, so no refill or downstream clearing
        ' happens.
        If cargando Then Exit Sub

        ' sender.name is late-bound and resolves to the control's Name, "Dev_LstSegmento" for both
        ' the MouseUp event and the KeyUp forward. It therefore gives RellenarListasProducto the
        ' same key the group click passes literally.
        RellenarListasProducto(sender.name, sender)
        DesmarcarListasDesdeSegmento(False)
    End Sub

    ''' <summary>
    ''' Same pattern as the segment version, one level lower. With incluida the sub-segment list is
    ''' unmarked too, and Segmento is never touched, so choosing a sub-segment keeps the segment
    ''' choice.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSubsegmento(ByVal incluida As Boolean)
        If incluida Then
            DesmarcarLista(Me.Dev_LstSubSegmento)
        End If

        Select Case UserInfo.Product
            Case "2wm", "2wm_2012"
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
            Case Else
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
                DesmarcarLista(Me.Dev_LstVersion)
        End Select
    End Sub

    Private Sub GrpSubSegmento_Click(sender As Object, e As EventArgs) Handles GrpSubSegmento.Click
        If Me.Dev_LstSubSegmento.Items.Count > 0 Then
            DeseleccionarCombo(Dev_LstSubSegmento)
            RellenarListasProducto("Dev_LstSubSegmento", sender)
            DesmarcarListasDesdeSubsegmento(False)
        Else
            RellenarListasProducto("Dev_LstSubSegmento", sender, True)
            DesmarcarListasDesdeSubsegmento(True)
        End If
    End Sub
    Private Sub Dev_LstSubSegmento_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstSubSegmento.KeyUp
        Dev_LstSubSegmento_MouseUp(Dev_LstSubSegmento, Nothing)
    End Sub
    Private Sub Dev_LstSubSegmento_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstSubSegmento.MouseUp
        If cargando Then Exit Sub

        ' Unlike the other MouseUp handlers, this one passes the list name as a literal, which
        ' gives the same string as sender.name here.
        RellenarListasProducto("Dev_LstSubSegmento", sender)
        DesmarcarListasDesdeSubsegmento(False)
    End Sub

    ''' <summary>
    ''' Starts the cascade at brand level. Segment and sub-segment lists are left alone, and Marca
    ''' itself is unmarked only when incluida is True.
    ''' </summary>
    Private Sub DesmarcarListasDesdeMarca(ByVal incluida As Boolean)
        If incluida Then
            DesmarcarLista(Me.Dev_LstMarca)
        End If

        Select Case UserInfo.Product
            Case "2wm", "2wm_2012"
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
            Case Else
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
                DesmarcarLista(Me.Dev_LstVersion)
        End Select
    End Sub
    Private Sub GrpMarca_Click(sender As Object, e As EventArgs) Handles GrpMarca.Click
        If Me.Dev_LstMarca.Items.Count > 0 Then
            DeseleccionarCombo(Dev_LstMarca)
            RellenarListasProducto("Dev_LstMarca", sender)
            DesmarcarListasDesdeMarca(False)
        Else
            RellenarListasProducto("Dev_LstMarca", sender, True)
            DesmarcarListasDesdeMarca(True)
        End If
    End Sub
    ''' <summary>
    ''' Sets the grouping kind to "MARCAS" on the form's default instance before showing it modally.
    ''' Disposing afterwards means the next use of frmAgrupadosMarcas gets a new default instance,
    ''' so no state from this dialog carries over.
    ''' </summary>
    Private Sub btnIMarca_Click(sender As Object, e As EventArgs)
        frmAgrupadosMarcas.StartPosition = FormStartPosition.CenterScreen
        frmAgrupadosMarcas.tipoAgrupado = "MARCAS"
        frmAgrupadosMarcas.ShowDialog()
        frmAgrupadosMarcas.Dispose()
    End Sub
    Private Sub Dev_LstMarca_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstMarca.KeyUp
        Dev_LstMarca_MouseUp(Dev_LstMarca, Nothing)
    End Sub
    Private Sub Dev_LstMarca_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstMarca.MouseUp
        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender)
        DesmarcarListasDesdeMarca(False)
    End Sub

    ''' <summary>
    ''' The button behaves differently by mouse button. The right button opens the favourite-brands
    ''' dialog modally, the left button applies the user's favourite brands through
    ''' SeleccionarMarcasFavoritasUsuario, and any other button does nothing.
    ''' </summary>
    Private Sub btnMarcasFavoritas_MouseUp(sender As Object, e As MouseEventArgs) Handles btnMarcasFavoritas.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            frmMarcasFavoritas.ShowDialog()
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            SeleccionarMarcasFavoritasUsuario(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Unmarks the lists below model. For products outside the "2wm" pair, these are model year
    ''' through version.
    ''' </summary>
    Private Sub DesmarcarListasDesdeModelo(ByVal incluida As Boolean)
        If incluida Then
            DesmarcarLista(Me.Dev_LstModelo)
        End If

        ' Traced per value, this condition is False only when Product is exactly "2wm". For
        ' "2wm_2012" and every other value it is True, so those run the full clear.
        If UserInfo.Product <> "2wm" Or UserInfo.Product = "2wm_2012" Then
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
            DesmarcarLista(Me.Dev_LstVersion)
        End If

    End Sub
    ''' <summary>
    ''' For the "2wm" products, the model group works as an expand/collapse toggle keyed on its
    ''' width. Other products use the same fill-or-reset logic as segment and brand.
    ''' </summary>
    Private Sub GrpModelo_Click(sender As Object, e As EventArgs) Handles GrpModelo.Click
        ' A width of 170 is only set by the expand branch below, so this test means the group is
        ' already expanded. A second click then unmarks and empties Modelo and clears everything
        ' downstream, including Modelo itself.
        If (UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012") And GrpModelo.Size.Width = 170 Then

            DesmarcarLista(Dev_LstModelo)
            VaciarListas("Dev_LstModelo")
            DesmarcarListasDesdeModelo(True)
            Exit Sub
        End If
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            ' MostrarControlesPorProducto runs before the resize, so the 170x404 box at (640, 8)
            ' is applied after whatever layout that call sets.
            MostrarControlesPorProducto()
            With GrpModelo
                .Size = New Drawing.Size(170, 404)
                .Location = New Drawing.Point(640, 8)
            End With

            ' The list is filled only when it has no items. Re-expanding a group that still holds
            ' data keeps its current contents and skips the downstream clearing.
            If Not Dev_LstModelo.Items.Count > 0 Then

                RellenarListasProducto("Dev_LstModelo", sender, True)
                DesmarcarLista(Dev_LstModelo)
                DesmarcarListasDesdeModelo(True)

            End If
        Else
            If Me.Dev_LstModelo.Items.Count > 0 Then
                DeseleccionarCombo(Dev_LstModelo)
                RellenarListasProducto("Dev_LstModelo", sender)
                DesmarcarListasDesdeModelo(False)
            Else
                RellenarListasProducto("Dev_LstModelo", sender, True)
                DesmarcarListasDesdeModelo(True)
            End If
        End If
    End Sub
    Private Sub Dev_LstModelo_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstModelo.KeyUp
        Dev_LstModelo_MouseUp(Dev_LstModelo, Nothing)
    End Sub
    Private Sub Dev_LstModelo_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstModelo.MouseUp
        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender)
        DesmarcarListasDesdeModelo(False)
    End Sub

    ''' <summary>
    ''' Used by the model-year handlers. With incluida, ModelYear is unmarked, and series year
    ''' through version are always unmarked. There is no product switch because GrpModelYear_Click
    ''' returns early for the "2wm" products.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSerie(ByVal incluida As Boolean)
        If incluida Then
            DesmarcarLista(Me.Dev_LstModelYear)
        End If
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
        DesmarcarLista(Me.Dev_LstVersion)
    End Sub
    ''' <summary>
    ''' The "2wm" products have no model-year step, so the click is ignored for them.
    ''' </summary>
    Private Sub GrpModelYear_Click(sender As Object, e As EventArgs) Handles GrpModelYear.Click
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub

        ' If the box is already at width 170, the click re-queries model years and unmarks the
        ' chain, including ModelYear itself.
        If Me.GrpModelYear.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstModelYear)
            RellenarListasProducto("Dev_LstModelYear", sender)
            DesmarcarListasDesdeSerie(True)
        Else
            MostrarControlesPorProducto()

            ' Expanding stacks three 87-pixel boxes in the right-hand column. Model Year sits at
            ' y=8, series year at 8+87+2=97, and series month at 97+87+2=186, so the three
            ' together span 87*3+2*2=265 pixels from y=8. That is the same height the single-box
            ' expansions below use.
            With GrpModelYear
                .Text = "Model Year"
                .Size = New Drawing.Size(170, 87)
                .Location = New Drawing.Point(640, 8)
            End With
            With GrpSerieAño
                .Visible = True
                .Size = New Drawing.Size(170, 87)
                .Location = New Drawing.Point(640, 97)
            End With
            With GrpSerieMes
                .Visible = True
                .Size = New Drawing.Size(170, 87)
                .Location = New Drawing.Point(640, 186)
            End With

            ' Only an empty list is filled on expansion. An already loaded list keeps its rows,
            ' and its selection below is not cleared.
            If Not Dev_LstModelYear.Items.Count > 0 Then
                RellenarListasProducto("Dev_LstModelYear", sender, True)
                DesmarcarListasDesdeSerie(True)
            End If
        End If
    End Sub
    Private Sub Dev_LstModelYear_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstModelYear.KeyUp
        Dev_LstModelYear_MouseUp(Dev_LstModelYear, Nothing)
    End Sub
    Private Sub Dev_LstModelYear_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstModelYear.MouseUp
        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender)
        DesmarcarListasDesdeSerie(False)
        ' Forces an immediate synchronous repaint after the refill and clearing, so the updated
        ' lists show before the handler returns.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Series-year version of the cascade. For the "2wm" products it still ends with Modelo,
    ''' because that product's chain places model after the date and attribute lists.
    ''' </summary>
    Private Sub DesmarcarListasSerieAño(ByVal incluida As Boolean)
        If incluida Then
            DesmarcarLista(Me.Dev_LstSerieAño)
        End If

        Select Case UserInfo.Product
            Case "2wm", "2wm_2012"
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
            Case Else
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
                DesmarcarLista(Me.Dev_LstVersion)
        End Select
    End Sub
    ''' <summary>
    ''' For the "2wm" products this is a toggle on width 170, like GrpModelo. For other products
    ''' each click unmarks the list and refills it with the True argument. The downstream clear at
    ''' the end runs in every path except the early Exit Sub.
    ''' </summary>
    Private Sub GrpSerieAño_Click(sender As Object, e As EventArgs) Handles GrpSerieAño.Click
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            If GrpSerieAño.Size.Width = 170 Then
                DesmarcarLista(Dev_LstSerieAño)
                VaciarListas("Dev_LstSerieAño")
            Else
                MostrarControlesPorProducto()

                With GrpSerieAño
                    .Location = New Drawing.Point(640, 8)
                    .Size = New Drawing.Size(170, 265)
                End With

                ' Returning here skips the DesmarcarListasSerieAño call at the end, so expanding a
                ' group whose list already has rows leaves downstream selections untouched.
                If Dev_LstSerieAño.Items.Count > 0 Then Exit Sub

                RellenarListasProducto("Dev_LstSerieAño", sender, True)
                DesmarcarLista(Dev_LstSerieAño)
            End If
        Else
            ' For products outside the "2wm" pair there is no layout change. The list is unmarked
            ' before the refill so the new rows start with no selection from before.
            DesmarcarLista(Dev_LstSerieAño)
            RellenarListasProducto("Dev_LstSerieAño", sender, True)
        End If
        DesmarcarListasSerieAño(True)

    End Sub

    Private Sub Dev_LstSerieAño_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstSerieAño.KeyUp
        Dev_LstSerieAño_MouseUp(Dev_LstSerieAño, Nothing)
    End Sub
    Private Sub Dev_LstSerieAño_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstSerieAño.MouseUp
        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender)
        DesmarcarListasSerieAño(False)
    End Sub

    ''' <summary>
    ''' Takes no incluida flag. Every caller unmarks Dev_LstSerieMes itself before calling, so this
    ''' method clears only the lists after series month.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSerieMes()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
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
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' Mirrors GrpSerieAño_Click for the "2wm" products. For other products, the list is unmarked
    ''' and emptied, and then refilled without the True argument, which is the only refill in this
    ''' file that follows a VaciarListas call.
    ''' </summary>
    Private Sub GrpSerieMes_Click(sender As Object, e As EventArgs) Handles GrpSerieMes.Click
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            If GrpSerieMes.Width = 170 Then
                DesmarcarLista(Dev_LstSerieMes)
                VaciarListas("Dev_LstSerieMes")
            Else
                MostrarControlesPorProducto()
                With GrpSerieMes
                    .Location = New Drawing.Point(640, 8)
                    .Size = New Drawing.Size(170, 265)
                End With
                ' As with series year, an already filled list makes the handler return before
                ' DesmarcarListasDesdeSerieMes runs.
                If Dev_LstSerieMes.Items.Count > 0 Then Exit Sub

                RellenarListasProducto("Dev_LstSerieMes", sender, True)
                DesmarcarLista(Dev_LstSerieMes)
            End If
        Else
            DesmarcarLista(Dev_LstSerieMes)
            VaciarListas("Dev_LstSerieMes")
            RellenarListasProducto("Dev_LstSerieMes", sender)
        End If
        DesmarcarListasDesdeSerieMes()
    End Sub
    Private Sub Dev_LstSerieMes_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstSerieMes.KeyUp
        Dev_LstSerieMes_MouseUp(Dev_LstSerieMes, Nothing)
    End Sub
    Private Sub Dev_LstSerieMes_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstSerieMes.MouseUp
        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender)
        DesmarcarListasDesdeSerieMes()
    End Sub


    ''' <summary>
    ''' Only lists after body type are unmarked. No product switch is needed because
    ''' GrpBodytype_Click exits for the "2wm" products.
    ''' </summary>
    Private Sub DesmarcarListasDesdeBodytype()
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
        DesmarcarLista(Me.Dev_LstVersion)
    End Sub
    ''' <summary>
    ''' Toggle for body type. At width 170, the selection is dropped and the list emptied. Otherwise
    ''' the group is expanded to 170x265 at (640, 8), the same footprint as the three stacked
    ''' model-year boxes, and filled once.
    ''' </summary>
    Private Sub GrpBodytype_Click(sender As Object, e As EventArgs) Handles GrpBodytype.Click
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub

        If GrpBodytype.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstBodyType)
            VaciarListas("Dev_LstBodyType")
        Else
            MostrarControlesPorProducto()

            With GrpBodytype
                .Location = New Drawing.Point(640, 8)
                .Size = New Drawing.Size(170, 265)
            End With

            If Dev_LstBodyType.Items.Count > 0 Then Exit Sub

            RellenarListasProducto("Dev_LstBodyType", sender, True)
            ' Index 0 must exist here, so this line depends on the fill having added at least one
            ' row. Only that first row's selection is cleared.
            Dev_LstBodyType.SetSelected(0, False)
        End If
        DesmarcarListasDesdeBodytype()
    End Sub
    ''' <summary>
    ''' Reuses the generic grouping form with kind "BODYTYPE" on its default instance. Unlike the
    ''' brand version, the form is not disposed afterwards.
    ''' </summary>
    Private Sub btnIBodytype_Click(sender As Object, e As EventArgs)
        frmAgrupados.StartPosition = FormStartPosition.CenterScreen
        frmAgrupados.tipoAgrupado = "BODYTYPE"
        frmAgrupados.ShowDialog()
    End Sub
    Private Sub Dev_LstBodyType_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstBodyType.KeyUp
        Dev_LstBodytype_MouseUp(Dev_LstBodyType, Nothing)
    End Sub
    Private Sub Dev_LstBodytype_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstBodyType.MouseUp
        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender)
        DesmarcarListasDesdeBodytype()
    End Sub

    ''' <summary>
    ''' Doors-level clear. The "2wm" branch again ends with Modelo, while other products clear
    ''' traction through version.
    ''' </summary>
    Private Sub DesmarcarListasDesdeNPtas()

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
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
            DesmarcarLista(Me.Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' Both product branches toggle on width 170 and expand to the same 170x265 box at (640, 8).
    ''' They differ only in how the fresh list is unselected: DesmarcarLista for "2wm" products, and
    ''' deselecting row 0 for others.
    ''' </summary>
    Private Sub GrpNPtas_Click(sender As Object, e As EventArgs) Handles GrpNPtas.Click

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            If GrpNPtas.Size.Width = 170 Then
                DesmarcarLista(Dev_LstNPtas)
                VaciarListas("Dev_LstNPtas")
            Else
                MostrarControlesPorProducto()

                With GrpNPtas
                    .Size = New Drawing.Size(170, 265)
                    .Location = New Drawing.Point(640, 8)
                End With

                If Dev_LstNPtas.Items.Count > 0 Then Exit Sub

                RellenarListasProducto("Dev_LstNPtas", sender, True)
                DesmarcarLista(Dev_LstNPtas)
            End If
        Else
            If GrpNPtas.Size.Width = 170 Then
                DesmarcarLista(Dev_LstNPtas)
                VaciarListas("Dev_LstNPtas")
            Else
                MostrarControlesPorProducto()

                With GrpNPtas
                    .Location = New Drawing.Point(640, 8)
                    .Size = New Drawing.Size(170, 265)
                End With

                If Dev_LstNPtas.Items.Count > 0 Then Exit Sub

                RellenarListasProducto("Dev_LstNPtas", sender, True)
                ' As in the body-type handler, row 0 must exist after the fill for this call to
                ' succeed.
                Dev_LstNPtas.SetSelected(0, False)
            End If
        End If
        DesmarcarListasDesdeNPtas()
    End Sub
    ''' <summary>
    ''' Forwards keyboard selection to Dev_LstNPtas_MouseUp with the list as sender and Nothing as
    ''' the mouse arguments, matching the KeyUp forwards of the other lists.
    ''' </summary>
    Private Sub Dev_LstNPtas_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstNPtas.KeyUp
        Dev_LstNPtas_MouseUp(Dev_LstNPtas, Nothing)
    End Sub
End Class
