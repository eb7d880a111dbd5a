' Keeps a chain of characteristic filter lists consistent. Clicking a group box places it in the
' column at x=640 and fills its list. Changing a selection refills the product data through
' RellenarListasProducto, then clears the selection of every list later in the chain. For most
' products the chain runs BodyType, Batalla, NPtas, Traccion, Fuel, Emisiones, CC, CV, NumCil,
' Cambio, Peso, PMA, Precio, Promocion, Acabados, Version; when UserInfo.Product starts with "2wm"
' it runs Batalla or NPtas, NumCil, Fuel, CC, CV, Emisiones, Peso, Precio, Promocion, Modelo. The
' selection handlers do nothing while the shared cargando flag is set.
Imports System.Data.SqlClient

Imports SIMMIX.ClasesSeleccionadas
Imports SIMMIX.Funciones
Imports SIMMIX.Declaraciones
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraPivotGrid
Imports Microsoft.Office.Interop

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "variables"



#End Region

#Region "Funciones"

    ''' <summary>
    ''' BODY TYPE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeBodytype()
        ' Clears the selection of all 15 lists after BodyType in the chain, from Batalla to
        ' Version, so no choice made under an earlier body type stays selected once the body type
        ' changes; the same set is cleared for every product.
        DesmarcarLista(Dev_LstBatalla)
        DesmarcarLista(Dev_LstNPtas)
        DesmarcarLista(Dev_LstTraccion)
        DesmarcarLista(Dev_LstFuel)
        DesmarcarLista(Dev_LstEmisiones)
        DesmarcarLista(Dev_LstCC)
        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPMA)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)
        DesmarcarLista(Dev_LstAcabados)
        DesmarcarLista(Dev_LstVersion)
    End Sub
    ''' <summary>
    ''' Toggles the BodyType group. When it is already open, its selection is cleared and
    ''' VaciarListas is called with its name. Otherwise the layout is reset, the group takes the
    ''' full column (170x265 at 640,8) and its list is filled if it is empty. Both of these paths
    ''' end by clearing the later lists, but reopening a group whose list already has items exits
    ''' early and leaves later selections untouched.
    ''' </summary>
    Private Sub GrpBodytype_Click(sender As System.Object, e As System.EventArgs) Handles GrpBodytype.Click

        ' Body type has no place in the "2wm" chain, so clicks are ignored; Substring(0, 3) needs
        ' Product to be at least three characters long.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

        ' 170 is the width this code gives a group when it places it in the column, so it serves
        ' as the already-open test.
        If GrpBodytype.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstBodyType)
            VaciarListas("Dev_LstBodyType", False)
        Else

            ' Called before the group's own Location and Size are set, so this group's placement
            ' is applied after whatever layout that call sets.
            MostrarControlesPorProducto()

            GrpBodytype.Location = New Point(640, 8)
            GrpBodytype.Size = New Size(170, 265)

            ' The list is filled only while it is empty; group clicks pass True as the last
            ' argument, while the selection handlers pass False.
            If Dev_LstBodyType.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstBodyType", sender, True)
                ' SetSelected(0, False) needs at least one item, so this step relies on the fill
                ' having added one; it leaves item 0 unselected.
                Dev_LstBodyType.SetSelected(0, False)
            Else
                ' With items already present nothing is refilled and the later lists keep their
                ' selections.
                Exit Sub
            End If

        End If

        DesmarcarListasDesdeBodytype()
    End Sub
    ''' <summary>
    ''' Opens the grouping dialog centred on screen; tipoAgrupado is set before ShowDialog because
    ''' ShowDialog blocks until the dialog closes, so the dialog can only see a value assigned
    ''' beforehand.
    ''' </summary>
    Private Sub btnIBodytype_Click(sender As Object, e As EventArgs)
        frmAgrupados.StartPosition = FormStartPosition.CenterScreen

        frmAgrupados.tipoAgrupado = "BODYTYPE"
        frmAgrupados.ShowDialog()
    End Sub
    ''' <summary>
    ''' Routes keyboard selection changes through the mouse handler, so arrow keys refill and clear
    ''' lists the same way a click does; passing Nothing as the event arguments works because the
    ''' mouse handler never reads them.
    ''' </summary>
    Private Sub Dev_LstBodyType_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstBodyType.KeyUp
        Dev_LstBodytype_MouseUp(Dev_LstBodyType, Nothing)
    End Sub
    Private Sub Dev_LstBodytype_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstBodyType.MouseUp

        ' While the shared cargando flag is set, no refill or clearing happens.
        If cargando Then Exit Sub

        ' sender.name is resolved at run time, so the list's control name, here "Dev_LstBodyType",
        ' tells RellenarListasProducto which list changed; the refill must run before the clearing
        ' below.
        RellenarListasProducto(sender.name, sender, False)

        ' Worked example: picking a body type keeps BodyType selected and clears the 15 lists from
        ' Batalla to Version.
        DesmarcarListasDesdeBodytype()

    End Sub

    ''' <summary>
    ''' BATALLA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeBatalla()
        ' The "2wm" chain has no NPtas, Traccion, Cambio, PMA, Acabados or Version step and ends
        ' with Modelo, so only the nine lists from NumCil to Modelo are cleared.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)

            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the 14 lists after Batalla, from NPtas to Version.
            DesmarcarLista(Dev_LstNPtas)
            DesmarcarLista(Dev_LstTraccion)
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' NºPUERTAS
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeNPtas()
        ' For "2wm", NPtas sits at the same point in the chain as Batalla, so the same nine lists
        ' are cleared and Batalla keeps its selection.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)

            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the 13 lists from Traccion to Version.
            DesmarcarLista(Dev_LstTraccion)
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' For "2wm", the NPtas group toggles like the others and takes the full column. For other
    ''' products, every click stacks Batalla on top and NPtas below, each 170x130, with no toggle.
    ''' Paths that do not exit early then fill Batalla if it is still empty.
    ''' </summary>
    Private Sub GrpNPtas_Click(sender As System.Object, e As System.EventArgs) Handles GrpNPtas.Click

        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            ' When already open, the selection is cleared with DesmarcarLista rather than
            ' DeseleccionarCombo, then VaciarListas is called.
            If GrpNPtas.Size.Width = 170 Then
                DesmarcarLista(Dev_LstNPtas)
                VaciarListas("Dev_LstNPtas", False)
            Else

                MostrarControlesPorProducto()

                GrpNPtas.Size = New Size(170, 265)
                GrpNPtas.Location = New Point(640, 8)

                If Dev_LstNPtas.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstNPtas", sender, True)
                    DesmarcarLista(Dev_LstNPtas)
                Else
                    Exit Sub
                End If
            End If

        Else


            MostrarControlesPorProducto()

            ' The two halves share the column: Batalla spans y=8 to 138 and NPtas starts at 142, a
            ' 4-pixel gap, and NPtas ends at 142+130=272, about where a full 265-high group from
            ' y=8 ends (273).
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

        ' Only Batalla is filled here, even when the NPtas group was clicked, and clearing starts
        ' at the Batalla level, so for non-"2wm" products NPtas also loses its selection;
        ' SetSelected on both lists needs each to hold at least one item.
        If Dev_LstBatalla.Items.Count <= 0 Then
            RellenarListasProducto("Dev_LstBatalla", sender, True)
            Dev_LstBatalla.SetSelected(0, False)
            Dev_LstNPtas.SetSelected(0, False)
            DesmarcarListasDesdeBatalla()
        End If
    End Sub

    Private Sub Dev_LstNPtas_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstNPtas.KeyUp
        Dev_LstNPtas_MouseUp(Dev_LstNPtas, Nothing)
    End Sub
    Private Sub Dev_LstNPtas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstNPtas.MouseUp

        If cargando Then Exit Sub

        ' Refills from the NPtas level, then clears from Traccion onward, or from NumCil onward
        ' for "2wm".
        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeNPtas()

    End Sub

    ''' <summary>
    ''' TRACCION
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeTraccion()
        ' Traccion exists only outside the "2wm" chain, so there is no product branch; the 12
        ' lists from Fuel to Version are cleared.
        DesmarcarLista(Dev_LstFuel)
        DesmarcarLista(Dev_LstEmisiones)
        DesmarcarLista(Dev_LstCC)
        DesmarcarLista(Dev_LstCV)
        DesmarcarLista(Dev_LstNumCil)
        DesmarcarLista(Dev_LstCambio)
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPMA)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)
        DesmarcarLista(Dev_LstAcabados)
        DesmarcarLista(Dev_LstVersion)
    End Sub
    ''' <summary>
    ''' Same toggle as BodyType: ignored for "2wm", cleared and emptied when open, otherwise placed
    ''' in the full column and filled only if empty.
    ''' </summary>
    Private Sub GrpTraccion_Click(sender As System.Object, e As System.EventArgs) Handles GrpTraccion.Click

        If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

        If GrpTraccion.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstTraccion)
            VaciarListas("Dev_LstTraccion", False)
        Else

            MostrarControlesPorProducto()

            GrpTraccion.Location = New Point(640, 8)
            GrpTraccion.Size = New Size(170, 265)

            If Dev_LstTraccion.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstTraccion", sender, True)
                Dev_LstTraccion.SetSelected(0, False)
            Else
                Exit Sub
            End If

        End If

        ' Reached after closing an open group or after a first fill; either way the later lists
        ' lose their selections.
        DesmarcarListasDesdeTraccion()

    End Sub

    Private Sub Dev_LstTraccion_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstTraccion.KeyUp
        Dev_LstTraccion_MouseUp(Dev_LstTraccion, Nothing)
    End Sub
    Private Sub Dev_LstTraccion_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstTraccion.MouseUp

        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeTraccion()

    End Sub

    ''' <summary>
    ''' FUEL
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeFuel()
        ' In the "2wm" chain Fuel follows NumCil and comes before CC, CV and Emisiones, so seven
        ' lists are cleared and NumCil keeps its selection.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the 11 lists from Emisiones to Version.
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    Private Sub GrpFuel_Click(sender As System.Object, e As System.EventArgs) Handles GrpFuel.Click
        ' Unlike the other groups, closing Fuel also refills it right after VaciarListas, with
        ' False as the last argument; Fuel clicks are not ignored for "2wm".
        If GrpFuel.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstFuel)
            VaciarListas("Dev_LstFuel", False)
            RellenarListasProducto("Dev_LstFuel", sender, False)
        Else

            MostrarControlesPorProducto()

            ' The code "galvaliaVO" and "2wm" products give fuel the whole column, with no emissions
            ' half below it.
            If UserInfo.Product = "galvaliaVO" Or UserInfo.Product.Substring(0, 3) = "2wm" Then
                With GrpFuel
                    .Text = "Fuel"
                    .Location = New Point(640, 8)
                    .Size = New Size(170, 265)
                    ' For "galvaliaVO" the group is sized and then hidden, but its list is still filled
                    ' below.
                    If UserInfo.Product = "galvaliaVO" Then GrpFuel.Visible = False
                End With


            Else
                ' Other products split the column, with Fuel on top and Emisiones below, each
                ' 170x130.
                With GrpFuel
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


            ' After the first fill, item 0 is unselected in both Fuel and Emisiones, so Emisiones
            ' must also hold an item at this point.
            If Dev_LstFuel.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstFuel", sender, True)
                Dev_LstFuel.SetSelected(0, False)
                Dev_LstEmisiones.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        DesmarcarListasDesdeFuel()
    End Sub
    Private Sub Dev_LstFuel_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstFuel.KeyUp
        Dev_LstFuel_MouseUp(Dev_LstFuel, Nothing)
    End Sub
    Private Sub Dev_LstFuel_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstFuel.MouseUp

        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeFuel()

    End Sub

    ''' <summary>
    ''' EMISIONES
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeEmisiones()
        ' In the "2wm" chain Emisiones follows CV, so only Peso, Precio, Promocion and Modelo are
        ' cleared.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the 10 lists from CC to Version.
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' Emisiones has its own layout per product: for "2wm" it takes the full column at y=8, and
    ''' otherwise only the lower half at y=142 under Fuel.
    ''' </summary>
    Private Sub GrpEmisiones_Click(sender As System.Object, e As System.EventArgs) Handles GrpEmisiones.Click
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            If GrpEmisiones.Width = 170 Then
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


                If Dev_LstEmisiones.Items.Count <= 0 Then
                    RellenarListasProducto("Dev_LstEmisiones", sender, True)
                    DesmarcarLista(Dev_LstEmisiones)
                Else
                    Exit Sub
                End If
            End If
        Else
            ' On this path no item is explicitly unselected after the first fill, while the "2wm"
            ' path calls DesmarcarLista.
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
                    RellenarListasProducto("Dev_LstEmisiones", sender, True)
                Else
                    Exit Sub
                End If
            End If
        End If

        DesmarcarListasDesdeEmisiones()
    End Sub

    Private Sub Dev_LstEmisiones_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstEmisiones.KeyUp
        Dev_LstEmisiones_MouseUp(Dev_LstEmisiones, Nothing)
    End Sub
    Private Sub Dev_LstEmisiones_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstEmisiones.MouseUp

        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeEmisiones()

    End Sub

    ''' <summary>
    ''' CC
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeCC()
        ' For "2wm", CC comes before CV and Emisiones, so six lists, from CV to Modelo, are
        ' cleared.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the nine lists from CV to Version.
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    ''' <summary>
    ''' CC accepts clicks for every product and uses the same full-column layout for all of them.
    ''' </summary>
    Private Sub GrpCC_Click(sender As System.Object, e As System.EventArgs) Handles GrpCC.Click
        If GrpCC.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstCC)
            VaciarListas("Dev_LstCC", False)
        Else

            MostrarControlesPorProducto()

            With GrpCC
                .Text = "CC."
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With

            If Dev_LstCC.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstCC", sender, True)
                Dev_LstCC.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If

        DesmarcarListasDesdeCC()
    End Sub

    Private Sub Dev_LstCC_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstCC.KeyUp
        Dev_LstCC_MouseUp(Dev_LstCC, Nothing)
    End Sub
    Private Sub Dev_LstCC_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstCC.MouseUp

        If cargando Then Exit Sub

        ' Worked example for a non-"2wm" product: a pick in CC refills from "Dev_LstCC", then
        ' clears CV, NumCil, Cambio, Peso, PMA, Precio, Promocion, Acabados and Version, while
        ' BodyType through Emisiones keep their selections.
        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeCC()

    End Sub

    ''' <summary>
    ''' CV
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeCV()
        ' For "2wm", the five lists from Emisiones to Modelo are cleared.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstEmisiones)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the eight lists from NumCil to Version.
            DesmarcarLista(Dev_LstNumCil)
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    Private Sub GrpCV_Click(sender As System.Object, e As System.EventArgs) Handles GrpCV.Click
        ' Like CC, CV has no product check and always takes the full column when opened.
        If GrpCV.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstCV)
            VaciarListas("Dev_LstCV", False)
        Else

            MostrarControlesPorProducto()

            With GrpCV
                .Text = "CV."
                .Size = New Size(170, 265)
                .Location = New Point(640, 8)
            End With

            If Dev_LstCV.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstCV", sender, True)
                Dev_LstCV.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If

        DesmarcarListasDesdeCV()

    End Sub
    Private Sub Dev_LstCV_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstCV.KeyUp
        Dev_LstCV_MouseUp(Dev_LstCV, Nothing)
    End Sub
    Private Sub Dev_LstCV_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstCV.MouseUp

        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeCV()

    End Sub

    ''' <summary>
    ''' NUMCIL
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeNumCil()
        ' In the "2wm" chain NumCil comes right after Batalla or NPtas, so it clears eight lists
        ' from Fuel to Modelo, more than for other products.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstFuel)
            DesmarcarLista(Dev_LstCC)
            DesmarcarLista(Dev_LstCV)
            DesmarcarLista(Dev_LstEmisiones)

            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the seven lists from Cambio to Version.
            DesmarcarLista(Dev_LstCambio)
            DesmarcarLista(Dev_LstPeso)
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    Private Sub GrpNumCil_Click(sender As System.Object, e As System.EventArgs) Handles GrpNumCil.Click
        If GrpNumCil.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstNumCil)
            VaciarListas("Dev_LstNumCil", False)
        Else

            MostrarControlesPorProducto()

            ' No Text is set for NumCil here, so the group keeps the caption it already has.
            With GrpNumCil
                .Size = New Size(170, 265)
                .Location = New Point(640, 8)
            End With

            If Dev_LstNumCil.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstNumCil", sender, True)
                Dev_LstNumCil.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        DesmarcarListasDesdeNumCil()
    End Sub

    Private Sub Dev_LstNumCil_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstNumCil.KeyUp
        Dev_LstNumCil_MouseUp(Dev_LstNumCil, Nothing)
    End Sub
    Private Sub Dev_LstNumCil_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstNumCil.MouseUp

        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeNumCil()

    End Sub
    ''' <summary>
    ''' CAMBIO
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdeCambio()
        ' Cambio is outside the "2wm" chain, so there is no product branch; the six lists from
        ' Peso to Version are cleared.
        DesmarcarLista(Dev_LstPeso)
        DesmarcarLista(Dev_LstPMA)
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)
        DesmarcarLista(Dev_LstAcabados)
        DesmarcarLista(Dev_LstVersion)
    End Sub
    ''' <summary>
    ''' PMA
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdePMA()
        ' Clears the four lists after PMA, from Precio to Version, with no product branch.
        DesmarcarLista(Dev_LstPrecio)
        DesmarcarLista(Dev_LstPromocion)
        DesmarcarLista(Dev_LstAcabados)
        DesmarcarLista(Dev_LstVersion)
    End Sub
    Private Sub GrpCambio_Click(sender As System.Object, e As System.EventArgs) Handles GrpCambio.Click

        ' Same toggle as BodyType and Traccion; clicks are ignored for "2wm".
        If UserInfo.Product.Substring(0, 3) = "2wm" Then Exit Sub

        If GrpCambio.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstCambio)
            VaciarListas("Dev_LstCambio", False)
        Else

            MostrarControlesPorProducto()

            GrpCambio.Size = New Size(170, 265)
            GrpCambio.Location = New Point(640, 8)

            If Dev_LstCambio.Items.Count <= 0 Then
                RellenarListasProducto("Dev_LstCambio", sender, True)
                Dev_LstCambio.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If

        DesmarcarListasDesdeCambio()

    End Sub

    Private Sub Dev_LstCambio_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstCambio.KeyUp
        Dev_LstCambio_MouseUp(Dev_LstCambio, Nothing)
    End Sub
    Private Sub Dev_LstCambio_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstCambio.MouseUp

        If cargando Then Exit Sub

        RellenarListasProducto(sender.name, sender, False)

        DesmarcarListasDesdeCambio()

    End Sub

    ''' <summary>
    ''' PESO
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DesmarcarListasDesdePeso()
        ' For "2wm", Peso is followed only by Precio, Promocion and Modelo.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstModelo)
        Else
            ' Other products clear the five lists from PMA to Version.
            DesmarcarLista(Dev_LstPMA)
            DesmarcarLista(Dev_LstPrecio)
            DesmarcarLista(Dev_LstPromocion)
            DesmarcarLista(Dev_LstAcabados)
            DesmarcarLista(Dev_LstVersion)
        End If
    End Sub
    Private Sub GrpPeso_Click(sender As System.Object, e As System.EventArgs) Handles GrpPeso.Click

        ' Peso has no open/closed toggle. For "2wm", every click resets it to the full column and
        ' then clears and empties it; for other products, every click stacks Peso over PMA.
        If UserInfo.Product.Substring(0, 3) = "2wm" Then

            MostrarControlesPorProducto()

            With GrpPeso
                .Text = "Peso"
                .Visible = True
                .Location = New Point(640, 8)
                .Size = New Size(170, 265)
            End With
            ' These two calls run on every "2wm" click, before the Items.Count check below.
            DeseleccionarCombo(Dev_LstPeso)
            VaciarListas("Dev_LstPeso", False)
        Else

            MostrarControlesPorProducto()

            With GrpPeso
                .Text = "Peso"
                .Visible = True
                .Location = New Point(640, 8)
                .Size = New Size(170, 130)
            End With
            With GrpPMA
                .Text = "PMA"
                .Visible = True
                .Location = New Point(640, 142)
                .Size = New Size(170, 130)
            End With
        End If

        ' The fill, the unselecting of item 0 in Peso and PMA, and the clearing of later lists
        ' happen only when Peso has no items at this point; otherwise the click changes only the
        ' layout, plus the "2wm" clearing above.
        If Dev_LstPeso.Items.Count <= 0 Then
            RellenarListasProducto("Dev_LstPeso", sender, True)
            Dev_LstPeso.SetSelected(0, False)
            Dev_LstPMA.SetSelected(0, False)
            DesmarcarListasDesdePeso()
        End If

    End Sub

    Private Sub Dev_LstPeso_KeyUp(sender As System.Object, e As KeyEventArgs) Handles Dev_LstPeso.KeyUp
        ' Keyboard changes in Peso go through its mouse handler, as for the other lists.
        Dev_LstPeso_MouseUp(Dev_LstPeso, Nothing)
    End Sub
#End Region

End Class
