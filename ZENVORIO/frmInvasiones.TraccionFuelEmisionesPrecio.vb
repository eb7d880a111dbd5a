' Runs a chain of filter lists on this form, from Dev_LstTraccion through Dev_LstFuel,
' Dev_LstEmisiones, Dev_LstCC, Dev_LstCV, Dev_LstNumCil, Dev_LstCambio, Dev_LstPeso, Dev_LstPrecio
' and Dev_LstPromocion, down to Dev_LstVersion. A choice in a list sends that list's name to
' RellenarListasProducto, then a matching DesmarcarListasDesde routine clears the lists later in
' the chain. Clicking a group box toggles it: at width 170 it counts as open, so its selection is
' cleared and VaciarListas runs; otherwise MostrarControlesPorProducto runs, the group is placed
' in the column at x 640 and its list is filled once if empty. Key presses reuse the mouse
' handlers, and the shared cargando flag stops list events from refilling or clearing anything
' while it is True. The 2wm and 2wm_2012 product codes ignore the traction, gearbox and version
' groups, and most of their cascades clear Dev_LstModelo instead of Dev_LstVersion.
Partial Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Refills from this list and then clears the lists that depend on it. sender.name is resolved
    ''' by late binding, so sender must be the list control itself. Nothing runs while cargando is
    ''' True.
    ''' </summary>
    Private Sub Dev_LstNPtas_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstNPtas.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeNPtas()
        End If
    End Sub

    ''' <summary>
    ''' Clears every list after traction in the chain, Version included, so no earlier choice stays
    ''' selected once traction changes. There is no 2wm branch here because GrpTraccion_Click
    ''' ignores those products.
    ''' </summary>
    Private Sub DesmarcarListasDesdeTraccion()

        DesmarcarLista(Dev_LstFuel)
        DesmarcarLista(Dev_LstEmisiones)
        DesmarcarLista(Dev_LstCC)
        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)

    End Sub

    Private Sub GrpTraccion_Click(sender As Object, e As EventArgs) Handles GrpTraccion.Click


        ' The two-wheel products have no traction step, so the click does nothing and no list is
        ' cleared.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub

        ' Width 170 is the width the open branch below gives the group, so it serves as the
        ' is-open test. A second click therefore clears the selection and empties the lists
        ' instead of opening the group again.
        If (GrpTraccion.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstTraccion)
            VaciarListas("Dev_LstTraccion", False)
        Else
            ' Runs before this group's position and size are set, so those two values are the last
            ' ones applied to it.
            MostrarControlesPorProducto()
            GrpTraccion.Location = New Point(640, 8)
            GrpTraccion.Size = New Size(170, 265)
            ' A list that already has items is not refilled. This exit also skips
            ' DesmarcarListasDesdeTraccion, so later selections survive when the group is opened
            ' again with its items in place.
            If Dev_LstTraccion.Items.Count > 0 Then
                Exit Sub
            End If
            ' Filled with beginInIt True only on this opening path; the list handlers pass False
            ' after a user choice.
            RellenarListasProducto("Dev_LstTraccion", sender, True)
            ' Leaves item 0 unselected once the first fill is done.
            Dev_LstTraccion.SetSelected(0, False)
        End If

        ' Reached both after closing and after a fresh fill, so the later lists are cleared on
        ' either path.
        DesmarcarListasDesdeTraccion()

    End Sub

    ''' <summary>
    ''' Keyboard moves change the selection without a mouse event, so the same refill-and-clear runs
    ''' here. e is passed as Nothing, which the MouseUp handler never reads.
    ''' </summary>
    Private Sub Dev_LstTraccion_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstTraccion.KeyUp

        Dev_LstTraccion_MouseUp(Me.Dev_LstTraccion, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the traction choice, then clears every list after it.
    ''' </summary>
    Private Sub Dev_LstTraccion_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstTraccion.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeTraccion()
        End If

    End Sub

    ''' <summary>
    ''' On the 2wm path this clears CC, CV, Emisiones, Peso, Precio, Promocion and Modelo and stops,
    ''' leaving NumCil, Cambio and Version as they were. Other products clear from Emisiones through
    ''' Version.
    ''' </summary>
    Private Sub DesmarcarListasDesdeFuel()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If

        DesmarcarLista(Dev_LstEmisiones)
        DesmarcarLista(Dev_LstCC)
        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)

    End Sub

    ''' <summary>
    ''' Unlike the other groups, closing this one calls RellenarListasProducto with beginInIt False
    ''' right after VaciarListas. Opening it uses a full column or a split with Emisiones, depending
    ''' on the product.
    ''' </summary>
    Private Sub GrpFuel_Click(sender As Object, e As EventArgs) Handles GrpFuel.Click


        If (GrpFuel.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstFuel)
            VaciarListas("Dev_LstFuel", False)
            RellenarListasProducto("Dev_LstFuel", sender, False)
        Else
            MostrarControlesPorProducto()
            ' For galvaliaVO and the two-wheel products, Fuel takes the whole column. For galvaliaVO the
            ' group is then hidden again.
            If UserInfo.Product = "galvaliaVO" Or UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                With GrpFuel
                    .Text = "Fuel"
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 265)
                    If UserInfo.Product = "galvaliaVO" Then
                        GrpFuel.Visible = False
                    End If
                End With
            Else

                ' Other products split the column. Fuel covers y 8 to 138, and Emisiones starts at
                ' 142 with a 4-pixel gap, so both end at 272, one pixel short of the 273 a full
                ' 265-high group reaches.
                With GrpFuel
                    .Text = "Fuel"
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 130)
                End With
                ' Emisiones is forced visible because this layout places it directly under Fuel.
                With GrpEmisiones
                    .Text = "Emisiones"
                    .Visible = True
                    .Location = New Point(640, 142)
                    .Size = New Size(170, 130)
                End With

            End If

            ' As in the other groups, an already filled list returns here without running
            ' DesmarcarListasDesdeFuel.
            If Dev_LstFuel.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstFuel", sender, True)
            Dev_LstFuel.SetSelected(0, False)
            ' Dev_LstEmisiones also has item 0 unselected after this fill, on every product path,
            ' including galvaliaVO and 2wm where its group is not moved here.
            Dev_LstEmisiones.SetSelected(0, False)
        End If

        DesmarcarListasDesdeFuel()

    End Sub

    Private Sub Dev_LstFuel_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstFuel.KeyUp

        Dev_LstFuel_MouseUp(Me.Dev_LstFuel, Nothing)

    End Sub

    ''' <summary>
    ''' When called from KeyUp, sender is Me.Dev_LstFuel, so sender.name is "Dev_LstFuel" just as it
    ''' is for a mouse click.
    ''' </summary>
    Private Sub Dev_LstFuel_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstFuel.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)

            DesmarcarListasDesdeFuel()
        End If

    End Sub

    ''' <summary>
    ''' The 2wm path clears only Peso, Precio, Promocion and Modelo. The other path clears from CC
    ''' through Version and leaves Fuel as chosen.
    ''' </summary>
    Private Sub DesmarcarListasDesdeEmisiones()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If

        DesmarcarLista(Dev_LstCC)
        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)

    End Sub

    ''' <summary>
    ''' Emissions uses two layouts: the full column at y 8 for the 2wm products, or the lower half
    ''' at y 142 below Fuel otherwise.
    ''' </summary>
    Private Sub GrpEmisiones_Click(sender As Object, e As EventArgs) Handles GrpEmisiones.Click


        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then

            ' The 2wm close path calls DesmarcarLista, whereas every other group's close path
            ' calls DeseleccionarCombo.
            If (GrpEmisiones.Width = 170) Then
                DesmarcarLista(Dev_LstEmisiones)
                VaciarListas("Dev_LstEmisiones", False)
            Else
                MostrarControlesPorProducto()
                With GrpEmisiones
                    .Text = "Emisiones"
                    .Visible = True
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 265)
                End With
                If Dev_LstEmisiones.Items.Count > 0 Then
                    Exit Sub
                End If

                RellenarListasProducto("Dev_LstEmisiones", sender, True)
                ' After the first 2wm fill, DesmarcarLista is applied to the list instead of
                ' SetSelected on item 0.
                DesmarcarLista(Dev_LstEmisiones)
            End If

        Else

            If (GrpEmisiones.Width = 170) Then
                DeseleccionarCombo(Dev_LstEmisiones)
                VaciarListas("Dev_LstEmisiones", False)
            Else
                MostrarControlesPorProducto()
                With GrpEmisiones
                    .Text = "Emisiones"
                    .Visible = True
                    .Location = New Point(640, 142)
                    .Size = New Size(170, 130)
                End With

                If Dev_LstEmisiones.Items.Count > 0 Then
                    Exit Sub
                End If
                ' The non-2wm fill is not followed by any SetSelected call, so the list keeps
                ' whatever selection the fill leaves.
                RellenarListasProducto("Dev_LstEmisiones", sender, True)
            End If

        End If

        ' Shared by both product paths. The early exits above skip it whenever the list already
        ' had items.
        DesmarcarListasDesdeEmisiones()

    End Sub

    ''' <summary>
    ''' Sets tipoTramo to "EMISIONES" before ShowDialog, so the value is on frmTramos when the modal
    ''' dialog opens. This form waits until the dialog closes. The method has no Handles clause.
    ''' </summary>
    Private Sub btnIEmisiones_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "EMISIONES"
        frmTramos.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same keyboard-to-mouse routing as the traction list.
    ''' </summary>
    Private Sub Dev_LstEmisiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstEmisiones.KeyUp

        Dev_LstEmisiones_MouseUp(Me.Dev_LstEmisiones, Nothing)

    End Sub

    Private Sub Dev_LstEmisiones_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstEmisiones.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeEmisiones()
        End If

    End Sub

    ''' <summary>
    ''' On the 2wm path Dev_LstEmisiones is cleared as well. The other path starts at Dev_LstCV and
    ''' leaves Emisiones as chosen.
    ''' </summary>
    Private Sub DesmarcarListasDesdeCC()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If

        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)

    End Sub

    ''' <summary>
    ''' Same toggle as traction, but the caption is set to "CC." when the group opens.
    ''' </summary>
    Private Sub GrpCC_Click(sender As Object, e As EventArgs) Handles GrpCC.Click


        If (GrpCC.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstCC)
            VaciarListas("Dev_LstCC", False)
        Else
            MostrarControlesPorProducto()
            With GrpCC
                .Text = "CC."
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With

            If Dev_LstCC.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstCC", sender, True)
            Dev_LstCC.SetSelected(0, False)
        End If

        ' Skipped by the early exit when Dev_LstCC already had items.
        DesmarcarListasDesdeCC()

    End Sub

    ''' <summary>
    ''' Same modal pattern as btnIEmisiones_Click, with tipoTramo "CC".
    ''' </summary>
    Private Sub btnICC_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "CC"
        frmTramos.ShowDialog()
    End Sub
    Private Sub Dev_LstCC_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCC.KeyUp

        Dev_LstCC_MouseUp(Me.Dev_LstCC, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the CC choice and clears the lists after it, unless cargando is True.
    ''' </summary>
    Private Sub Dev_LstCC_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstCC.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)

            DesmarcarListasDesdeCC()
        End If

    End Sub

    ''' <summary>
    ''' The 2wm path clears Emisiones, Peso, Precio, Promocion and Modelo. The other path clears
    ''' NumCil through Version and leaves Emisiones alone.
    ''' </summary>
    Private Sub DesmarcarListasDesdeCV()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub
        End If


        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)


    End Sub

    ''' <summary>
    ''' Same toggle as CC, with caption "CV."; the size is set before the location, but both are set
    ''' before any fill.
    ''' </summary>
    Private Sub GrpCV_Click(sender As Object, e As EventArgs) Handles GrpCV.Click

        If (GrpCV.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstCV)
            VaciarListas("Dev_LstCV", False)
        Else
            MostrarControlesPorProducto()
            With GrpCV
                .Text = "CV."
                .Size = New Size(170, 265)
                .Location = New Point(640, 8)
            End With
            If Dev_LstCV.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstCV", sender, True)
            Dev_LstCV.SetSelected(0, False)
        End If

        DesmarcarListasDesdeCV()

    End Sub

    ''' <summary>
    ''' Same modal pattern with tipoTramo "CV".
    ''' </summary>
    Private Sub btnICV_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "CV"
        frmTramos.ShowDialog()
    End Sub

    Private Sub Dev_LstCV_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCV.KeyUp

        Dev_LstCV_MouseUp(Me.Dev_LstCV, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the CV choice, then clears the lists after it.
    ''' </summary>
    Private Sub Dev_LstCV_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstCV.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeCV()
        End If

    End Sub


    ''' <summary>
    ''' The 2wm path clears a wider set, including Fuel, CC, CV and Emisiones, while the other path
    ''' clears only Cambio through Version.
    ''' </summary>
    Private Sub DesmarcarListasDesdeNumCil()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If

        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)


    End Sub


    ''' <summary>
    ''' No caption is set on open, so GrpNumCil keeps its existing Text.
    ''' </summary>
    Private Sub GrpNumCil_Click(sender As Object, e As EventArgs) Handles GrpNumCil.Click


        If (GrpNumCil.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstNumCil)
            VaciarListas("Dev_LstNumCil", False)
        Else
            MostrarControlesPorProducto()
            With GrpNumCil
                .Size = New Size(170, 265)
                .Location = New Point(640, 8)
            End With

            If Dev_LstNumCil.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstNumCil", sender, True)
            Dev_LstNumCil.SetSelected(0, False)
        End If

        DesmarcarListasDesdeNumCil()

    End Sub

    Private Sub Dev_LstNumCil_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstNumCil.KeyUp

        Dev_LstNumCil_MouseUp(Me.Dev_LstNumCil, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the cylinder choice, then clears the lists after it.
    ''' </summary>
    Private Sub Dev_LstNumCil_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstNumCil.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeNumCil()
        End If

    End Sub


    ''' <summary>
    ''' Has no 2wm branch, so it always clears Peso, Precio, Promocion and Version.
    ''' </summary>
    Private Sub DesmarcarListasDesdeCambio()

        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)


    End Sub
    Private Sub GrpCambio_Click(sender As Object, e As EventArgs) Handles GrpCambio.Click

        ' GrpCambio is ignored for the 2wm products, as GrpTraccion and GrpVersion are.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub


        If (GrpCambio.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstCambio)
            VaciarListas("Dev_LstCambio", False)
        Else
            MostrarControlesPorProducto()
            With GrpCambio
                .Size = New Size(170, 265)
                .Location = New Point(640, 8)
            End With
            If Dev_LstCambio.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstCambio", sender, True)
            Dev_LstCambio.SetSelected(0, False)
        End If

        DesmarcarListasDesdeCambio()

    End Sub

    Private Sub Dev_LstCambio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCambio.KeyUp

        Dev_LstCambio_MouseUp(Me.Dev_LstCambio, Nothing)

    End Sub

    ''' <summary>
    ''' Unlike GrpCambio_Click, this handler has no product check, so it runs for any product when
    ''' cargando is False.
    ''' </summary>
    Private Sub Dev_LstCambio_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstCambio.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeCambio()
        End If

    End Sub


    ''' <summary>
    ''' Both paths clear Precio and Promocion. Only the last list differs: Modelo for 2wm, Version
    ''' otherwise.
    ''' </summary>
    Private Sub DesmarcarListasDesdePeso()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If

        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)


    End Sub

    ''' <summary>
    ''' Same toggle as the other full-column groups, with caption "Peso" set on open.
    ''' </summary>
    Private Sub GrpPeso_Click(sender As Object, e As EventArgs) Handles GrpPeso.Click


        If (GrpPeso.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstPeso)
            VaciarListas("Dev_LstPeso", False)
        Else
            MostrarControlesPorProducto()
            With GrpPeso
                .Text = "Peso"
                .Size = New Size(170, 265)
                .Location = New Point(640, 8)
            End With
            If Dev_LstPeso.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstPeso", sender, True)
            Dev_LstPeso.SetSelected(0, False)
        End If

        DesmarcarListasDesdePeso()

    End Sub

    ''' <summary>
    ''' Same modal pattern with tipoTramo "PESO".
    ''' </summary>
    Private Sub btnIPeso_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "PESO"
        frmTramos.ShowDialog()

    End Sub

    Private Sub Dev_LstPeso_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPeso.KeyUp

        Dev_LstPeso_MouseUp(Me.Dev_LstPeso, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the weight choice, then clears Precio, Promocion and the last list.
    ''' </summary>
    Private Sub Dev_LstPeso_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPeso.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdePeso()
        End If

    End Sub

    ''' <summary>
    ''' Both paths clear Promocion, then Modelo for 2wm or Version otherwise.
    ''' </summary>
    Private Sub DesmarcarListasDesdePrecio()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If

        DesmarcarLista(Dev_LstPromocion)

        DesmarcarLista(Dev_LstVersion)


    End Sub

    ''' <summary>
    ''' Same full-column toggle as the others; no caption is set.
    ''' </summary>
    Private Sub GrpPrecio_Click(sender As Object, e As EventArgs) Handles GrpPrecio.Click


        If (GrpPrecio.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstPrecio)
            VaciarListas("Dev_LstPrecio", False)
        Else
            MostrarControlesPorProducto()
            With GrpPrecio
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With
            If Dev_LstPrecio.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstPrecio", sender, True)
            Dev_LstPrecio.SetSelected(0, False)
        End If

        DesmarcarListasDesdePrecio()

    End Sub

    ''' <summary>
    ''' Same modal pattern with tipoTramo "PRECIO".
    ''' </summary>
    Private Sub btnIPrecio_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "PRECIO"
        frmTramos.ShowDialog()
    End Sub

    Private Sub Dev_LstPrecio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPrecio.KeyUp

        Dev_LstPrecio_MouseUp(Me.Dev_LstPrecio, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the price choice, then clears Promocion and the last list.
    ''' </summary>
    Private Sub Dev_LstPrecio_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPrecio.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdePrecio()
        End If

    End Sub

    ''' <summary>
    ''' Last step before the end of the chain. 2wm clears only Modelo, and other products clear only
    ''' Version.
    ''' </summary>
    Private Sub DesmarcarListasDesdePromocion()

        '2WM
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            DesmarcarLista(Dev_LstModelo)
            Exit Sub

        End If


        DesmarcarLista(Dev_LstVersion)

    End Sub
    ''' <summary>
    ''' Same full-column toggle; the cascade clears a single list.
    ''' </summary>
    Private Sub GrpPromocion_Click(sender As Object, e As EventArgs) Handles GrpPromocion.Click


        If (GrpPromocion.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstPromocion)
            VaciarListas("Dev_LstPromocion", False)
        Else
            MostrarControlesPorProducto()
            With GrpPromocion
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With

            If Dev_LstPromocion.Items.Count > 0 Then
                Exit Sub
            End If
            RellenarListasProducto("Dev_LstPromocion", sender, True)
            Dev_LstPromocion.SetSelected(0, False)
        End If

        DesmarcarListasDesdePromocion()

    End Sub

    Private Sub Dev_LstPromocion_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPromocion.KeyUp

        Dev_LstPromocion_MouseUp(Me.Dev_LstPromocion, Nothing)

    End Sub

    ''' <summary>
    ''' Refills from the promotion choice, then clears only the final list.
    ''' </summary>
    Private Sub Dev_LstPromocion_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPromocion.MouseUp

        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdePromocion()
        End If

    End Sub

    ''' <summary>
    ''' Same modal pattern. The tipoTramo text contains an accented capital, so any comparison
    ''' against it must match "PROMOCIÓN" exactly.
    ''' </summary>
    Private Sub btnIPromocion_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "PROMOCIÓN"
        frmTramos.ShowDialog()

    End Sub

    ''' <summary>
    ''' Fills Dev_LstVersion using the caller's sender and beginInIt flag. Unlike the group click,
    ''' it does not unselect item 0 or check cargando.
    ''' </summary>
    Private Sub CargarListaVersion(sender As Object, beginInIt As Boolean)
        RellenarListasProducto("Dev_LstVersion", sender, beginInIt)

    End Sub

    ''' <summary>
    ''' Version ends the chain, so no cascade follows. It is ignored for the 2wm products.
    ''' </summary>
    Private Sub GrpVersion_Click(sender As Object, e As EventArgs) Handles GrpVersion.Click

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub


        ' Closing only deselects; unlike every other group, VaciarListas is not called here.
        If (GrpVersion.Size.Width = 170) Then
            DeseleccionarCombo(Dev_LstVersion)
        Else
            MostrarControlesPorProducto()
            GrpVersion.Location = New Point(640, 8)
            GrpVersion.Size = New Size(170, 265)
        End If
        ' This check runs after both branches, so even a close click on an empty list goes on to
        ' fill it, unless cargando is True.
        If Dev_LstVersion.Items.Count <= 0 Then
            ' Only this group checks cargando before filling; the other group clicks fill
            ' regardless of it.
            If cargando Then Exit Sub
            RellenarListasProducto("Dev_LstVersion", sender, True)
            Dev_LstVersion.SetSelected(0, False)
        End If

    End Sub

End Class
