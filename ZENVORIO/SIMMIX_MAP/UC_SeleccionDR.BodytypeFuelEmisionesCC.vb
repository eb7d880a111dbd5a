' Drives a cascade of vehicle filter lists (body type, wheelbase and doors, traction, fuel,
' emissions, engine size, power) with one click handler per group box and one mouse/key handler
' per list. Clicking a closed group moves it into the right-hand column at x 640, fills an empty
' list through RellenarListasProducto and clears the lists below it. Clicking an open group clears
' its selection and empties lists through VaciarListas. Picking items refreshes the lists and then
' unselects every list below the picked one, so a lower choice never outlives a change above it.
' Layout and chain order differ between "2wm"/"2wm_2012" and all other products.
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars.FluentDesignSystem
Imports System.Data.SqlClient
Imports SIMMIX_COBERTURAS.ConsultasDAO
Imports System.Linq
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing.Printing

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    'bodytype
    Private Sub GrpBodytype_Click(sender As Object, e As EventArgs) Handles GrpBodytype.Click
        ' Body type is not offered for "2wm" or "2wm_2012", so the click does nothing there. Not
        ' binds looser than =, so this reads as "product is neither of the two".
        If Not UserInfo.Product = "2wm" And Not UserInfo.Product = "2wm_2012" Then
            ' A width of 170 is the only test of whether the group is open. A second click on an
            ' open group clears its selection and empties the dependent lists instead of reopening
            ' it.
            If GrpBodytype.Size.Width = 170 Then
                DeseleccionarCombo(Dev_LstBodyType)
                VaciarListas("Dev_LstBodyType", False)
            Else
                ' Lays out the controls for the current product first, then moves this group to
                ' the top of the column and stretches it to the full height of 381.
                MostrarControlesPorProducto()
                GrpBodytype.Location = New Point(640, 8)
                GrpBodytype.Size = New Size(170, 381)
                ' Only an empty list is filled here, and it is passed True; the selection handlers
                ' pass False.
                If Dev_LstBodyType.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstBodyType", sender, True)
                    ' Unselects item 0 after filling so the group opens with nothing chosen. This
                    ' needs the fill to have produced at least one item.
                    Dev_LstBodyType.SetSelected(0, False)
                Else
                    ' A list that already has items keeps its selection, and returning here also
                    ' skips the downstream clearing below.
                    Exit Sub
                End If
            End If
            ' Reached only after a close or a first fill. It unselects every list that follows
            ' body type in the chain.
            DesmarcarListasDesdeBodytype()
        End If
    End Sub

    ''' <summary>
    ''' Opens the grouping dialog modally in "BODYTYPE" mode. It has no Handles clause, so it runs
    ''' only when attached with AddHandler.
    ''' </summary>
    Private Sub btnIBodytype_Click(sender As Object, e As EventArgs)
        frmAgrupados.StartPosition = FormStartPosition.CenterScreen
        frmAgrupados.tipoAgrupado = "BODYTYPE"
        frmAgrupados.ShowDialog()
    End Sub

    ''' <summary>
    ''' Arrow keys change the selection too, so the key event is routed through the mouse handler
    ''' with Nothing as arguments. That handler never reads them.
    ''' </summary>
    Private Sub Dev_LstBodyType_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstBodyType.KeyUp
        Dev_LstBodytype_MouseUp(Dev_LstBodyType, Nothing)
    End Sub

    Private Sub Dev_LstBodytype_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstBodyType.MouseUp
        ' The refresh is skipped while cargando is set, so selection changes made during loading
        ' do not trigger refills.
        If Not cargando Then
            ' sender is an Object, so Name is read late-bound. It tells RellenarListasProducto
            ' which list changed, and it must match the name strings used in the click handlers.
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeBodytype()
        End If
    End Sub

    ''' <summary>
    ''' For non-2wm products the chain starts at wheelbase, so this also clears the door list. The
    ''' 2wm set includes Modelo and has no door, traction, gearbox, PMA, trim or version lists.
    ''' </summary>
    Private Sub DesmarcarListasDesdeBatalla()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstNumCil.UnSelectAll()
            Dev_LstFuel.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstNPtas.UnSelectAll()
            Dev_LstTraccion.UnSelectAll()
            Dev_LstFuel.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Same lists as the wheelbase cascade minus the door list itself, so a chosen door count
    ''' survives while the lists below it are reset.
    ''' </summary>
    Private Sub DesmarcarListasDesdeNPtas()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstNumCil.UnSelectAll()
            Dev_LstFuel.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstTraccion.UnSelectAll()
            Dev_LstFuel.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    'npuertas
    Private Sub GrpNPtas_Click(sender As Object, e As EventArgs) Handles GrpNPtas.Click
        ' For 2wm the door group toggles alone in the full column. For other products it is always
        ' shown stacked under wheelbase, and a second click never clears it.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            If GrpNPtas.Size.Width = 170 Then
                Dev_LstNPtas.UnSelectAll()
                VaciarListas("Dev_LstNPtas", False)
            Else
                MostrarControlesPorProducto()
                GrpNPtas.Size = New Size(170, 381)
                GrpNPtas.Location = New Point(640, 8)
                If Dev_LstNPtas.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstNPtas", sender, True)
                    Dev_LstNPtas.UnSelectAll()
                Else
                    Exit Sub
                End If
            End If
        Else
            'batalla, npuertas
            MostrarControlesPorProducto()
            ' Wheelbase takes the top half at y 8 and doors the bottom half at y 142. Each is 130
            ' high, leaving a 4-pixel gap (8 + 130 + 4 = 142).
            With GrpBatalla
                .Text = "Batalla"
                .Visible = True
                .Location = New Point(640, 8)
                .Size = New Size(170, 130)
            End With
            With GrpNPtas
                .Text = "Nº Puertas"
                .Visible = True
                .Location = New Point(640, 142)
                .Size = New Size(170, 130)
            End With
        End If
        ' Runs after either branch. Whenever the wheelbase list is still empty, it is filled, item
        ' 0 of both the wheelbase and door lists is unselected, and everything below wheelbase is
        ' cleared.
        If Dev_LstBatalla.Items.Count <= 0 Then
            RellenarListasProducto("Dev_LstBatalla", sender, True)
            Dev_LstBatalla.SetSelected(0, False)
            Dev_LstNPtas.SetSelected(0, False)
            DesmarcarListasDesdeBatalla()
        End If

    End Sub

    Private Sub Dev_LstNPtas_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstNPtas.KeyUp
        Dev_LstNPtas_MouseUp(Dev_LstNPtas, Nothing)
    End Sub

    Private Sub Dev_LstNPtas_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstNPtas.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeNPtas()
        End If
    End Sub

    ''' <summary>
    ''' Traction sits between doors and fuel. Only non-2wm products show it, so this needs no
    ''' product branch.
    ''' </summary>
    Private Sub DesmarcarListasDesdeTraccion()
        Dev_LstFuel.UnSelectAll()
        Dev_LstEmisiones.UnSelectAll()
        Dev_LstCC.UnSelectAll()
        Dev_LstCV.UnSelectAll()
        Dev_LstNumCil.UnSelectAll()
        Dev_LstCambio.UnSelectAll()
        Dev_LstPeso.UnSelectAll()
        Dev_LstPMA.UnSelectAll()
        Dev_LstPrecio.UnSelectAll()
        Dev_LstPromocion.UnSelectAll()
        Dev_LstAcabados.UnSelectAll()
        Dev_LstVersion.UnSelectAll()
    End Sub

    'traccion
    Private Sub GrpTraccion_Click(sender As Object, e As EventArgs) Handles GrpTraccion.Click
        ' Same open/close toggle as body type, and likewise skipped for 2wm.
        If Not UserInfo.Product = "2wm" And Not UserInfo.Product = "2wm_2012" Then
            If GrpTraccion.Size.Width = 170 Then
                DeseleccionarCombo(Dev_LstTraccion)
                VaciarListas("Dev_LstTraccion", False)
            Else
                MostrarControlesPorProducto()
                GrpTraccion.Location = New Point(640, 8)
                GrpTraccion.Size = New Size(170, 381)
                If Dev_LstTraccion.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstTraccion", sender, True)
                    Dev_LstTraccion.SetSelected(0, False)
                Else
                    Exit Sub
                End If
            End If
            DesmarcarListasDesdeTraccion()
        End If
    End Sub

    Private Sub Dev_LstTraccion_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstTraccion.KeyUp
        Dev_LstTraccion_MouseUp(Dev_LstTraccion, Nothing)
    End Sub

    Private Sub Dev_LstTraccion_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstTraccion.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeTraccion()
        End If
    End Sub

    ''' <summary>
    ''' For 2wm the order below fuel is engine size, power, emissions. For the other products
    ''' emissions comes directly after fuel. Each set therefore holds only the lists that follow
    ''' fuel in that product's order.
    ''' </summary>
    Private Sub DesmarcarListasDesdeFuel()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    'fuel
    Private Sub GrpFuel_Click(sender As Object, e As EventArgs) Handles GrpFuel.Click
        ' Unlike the other groups, closing fuel refills straight after emptying, passing False as
        ' the selection handlers do.
        If GrpFuel.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstFuel)
            VaciarListas("Dev_LstFuel", False)
            RellenarListasProducto("Dev_LstFuel", sender, False)
        Else
            MostrarControlesPorProducto()
            ' galvaliaVO and the 2wm products give Fuel the full column. galvaliaVO then hides the group, so
            ' it is laid out but not shown.
            If UserInfo.Product = "galvaliaVO" Or UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                With GrpFuel
                    .Text = "Fuel"
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 381)
                End With
                If UserInfo.Product = "galvaliaVO" Then
                    GrpFuel.Visible = False
                End If
            Else
                'fuel, emisiones
                With GrpFuel
                    ' Other products split the column: fuel takes the top 130 and emissions the
                    ' lower half at y 142, the same layout as wheelbase and doors.
                    .Text = "Fuel"
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 130)
                End With
                With GrpEmisiones
                    .Text = "Emisiones"
                    .Visible = True
                    .Location = New Point(640, 142)
                    .Size = New Size(170, 130)
                End With
            End If
            ' Runs only on first opening. Item 0 of both lists is unselected, so the emissions
            ' list must also hold at least one item when this runs.
            If Dev_LstFuel.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstFuel", sender, True)
                Dev_LstFuel.SetSelected(0, False)
                Dev_LstEmisiones.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        ' Reached after a close or a first fill. An already filled list has exited above without
        ' clearing anything.
        DesmarcarListasDesdeFuel()
    End Sub

    Private Sub Dev_LstFuel_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstFuel.KeyUp
        Dev_LstFuel_MouseUp(Dev_LstFuel, Nothing)
    End Sub

    Private Sub Dev_LstFuel_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstFuel.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeFuel()
        End If
    End Sub

    ''' <summary>
    ''' For 2wm, emissions comes after power, so only four lists sit below it. For other products it
    ''' follows fuel directly, and most lists are below it.
    ''' </summary>
    Private Sub DesmarcarListasDesdeEmisiones()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    'emisiones
    Private Sub GrpEmisiones_Click(sender As Object, e As EventArgs) Handles GrpEmisiones.Click
        ' For 2wm, emissions gets its own full-height column at y 8. For the other products it
        ' opens in the lower half at y 142, under fuel.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            If GrpEmisiones.Width = 170 Then
                Dev_LstEmisiones.UnSelectAll()
                VaciarListas("Dev_LstEmisiones", False)
            Else
                MostrarControlesPorProducto()
                With GrpEmisiones
                    .Text = "Emisiones"
                    .Visible = True
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 381)
                End With
                If Dev_LstEmisiones.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstEmisiones", sender, True)
                    ' For 2wm this uses UnSelectAll rather than SetSelected(0, False), clearing
                    ' every selected item instead of only the first.
                    Dev_LstEmisiones.UnSelectAll()
                Else
                    Exit Sub
                End If
            End If
        Else
            If GrpEmisiones.Width = 170 Then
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
                If Dev_LstEmisiones.Items.Count <= 0 Then
                    ' Here the freshly filled list keeps whatever selection the fill left. The
                    ' other groups unselect item 0 after filling.
                    RellenarListasProducto("Dev_LstEmisiones", sender, True)
                Else
                    Exit Sub
                End If
            End If
        End If
        DesmarcarListasDesdeEmisiones()
    End Sub

    ''' <summary>
    ''' Opens the range dialog modally for "EMISIONES". It has no Handles clause, so it runs only
    ''' when attached with AddHandler.
    ''' </summary>
    Private Sub btnIEmisiones_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "EMISIONES"
        frmTramos.ShowDialog()
    End Sub

    Private Sub Dev_LstEmisiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstEmisiones.KeyUp
        Dev_LstEmisiones_MouseUp(Dev_LstEmisiones, Nothing)
    End Sub
    Private Sub Dev_LstEmisiones_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstEmisiones.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeEmisiones()
        End If

    End Sub

    ''' <summary>
    ''' Lists below engine size. For 2wm this includes emissions, which comes after power in that
    ''' product's order.
    ''' </summary>
    Private Sub DesmarcarListasDesdeCC()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstCV.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    'cc
    Private Sub GrpCC_Click(sender As Object, e As EventArgs) Handles GrpCC.Click
        ' Engine size uses the same layout for every product: the full column at the top.
        If GrpCC.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstCC)
            VaciarListas("Dev_LstCC", False)
        Else
            MostrarControlesPorProducto()
            With GrpCC
                .Text = "CC."
                .Location = New Point(640, 8)
                .Size = New Size(170, 381)
            End With
            If Dev_LstCC.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstCC", sender, True)
                Dev_LstCC.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        ' Reached after a close or a first fill. Reopening an already filled list returns above
        ' and keeps the lower selections.
        DesmarcarListasDesdeCC()
    End Sub

    ''' <summary>
    ''' Same range dialog as emissions, opened in "CC" mode.
    ''' </summary>
    Private Sub btnICC_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "CC"
        frmTramos.ShowDialog()
    End Sub

    Private Sub Dev_LstCC_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCC.KeyUp
        Dev_LstCC_MouseUp(Dev_LstCC, Nothing)
    End Sub
    ''' <summary>
    ''' Same refresh-then-clear pattern as the other lists. Keyboard changes arrive here from the
    ''' KeyUp handler above.
    ''' </summary>
    Private Sub Dev_LstCC_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstCC.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeCC()
        End If

    End Sub

    'cv
    Private Sub DesmarcarListasDesdeCV()
        ' For 2wm, power sits just above emissions; for the other products it sits just above
        ' cylinder count. Each set unselects only the lists that follow power.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstNumCil.UnSelectAll()
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

End Class
End Namespace
