' Handles the vehicle filter panels for CV, cylinder count, gearbox, weight/PMA, price, promotion,
' finishes and version, each a group box holding a selectable list. Clicking a collapsed group
' calls MostrarControlesPorProducto, moves the group to the shared slot at (640,8), fills its list
' through RellenarListasProducto if empty, and clears the first row's selection. Clicking a group
' already 170 wide deselects it and empties lists through DeseleccionarCombo and VaciarListas.
' Picking items in a list (mouse or key) refills lists from that one, then a DesmarcarListasDesde*
' method clears selections in the lists after it. The "2wm" and "2wm_2012" products use a
' different set of later lists than other products.
Imports ZENVORIO.Clases_Auxiliares.SIMMIX_REPORTER
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports ZENVORIO.Declaraciones
Imports ZENVORIO.SIMMIX_MAP.Clases_DatosCoberturas
Imports System.Windows.Forms

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "CV"
    Private Sub GrpCV_Click(sender As Object, e As EventArgs) Handles GrpCV.Click
        ' A width of 170 means the group is already expanded in the slot, so a second click resets
        ' it instead of expanding it again.
        If GrpCV.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstCV)
            VaciarListas("Dev_LstCV", False)
        Else
            ' Any group already in the slot is handled here before this group takes the same
            ' position.
            MostrarControlesPorProducto()
            With GrpCV
                .Text = "CV."
                .Size = New System.Drawing.Size(170, 381)
                .Location = New System.Drawing.Point(640, 8)
            End With
            ' The list is filled only on first opening; if it already has items, Exit Sub skips
            ' the reset below, so earlier selections in later lists survive a reopen.
            If Dev_LstCV.Items.Count = 0 Then
                RellenarListasProducto("Dev_LstCV", sender, True)
                ' Clears the selection on row 0 after filling, so the list opens with nothing
                ' picked.
                Dev_LstCV.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        ' Reached after a reset or a first fill; both change CV's value, so any selection in a
        ' later list would no longer match.
        DesmarcarListasDesdeCV()
    End Sub

    Private Sub Dev_LstCV_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCV.KeyUp
        ' Reuses the mouse handler so keyboard moves refill lists the same way; it passes Nothing
        ' for the event args, which the mouse handler never reads.
        Dev_LstCV_MouseUp(Dev_LstCV, Nothing)
    End Sub
    Private Sub Dev_LstCV_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstCV.MouseUp
        'EJECUTA LAS LINEAS SIGUIENTES SI SE HA RELLENADO LA LISTA con Carga de listas por configuraciones
        If Not cargando Then
            ' sender.name is resolved at run time; it tells RellenarListasProducto which list the
            ' refill starts from.
            RellenarListasProducto(sender.name, sender, False) 'RELLENA LAS SIGUIENTES LISTA (comb y teatro HASTA X2 E X2-2)
            DesmarcarListasDesdeCV()
        End If
    End Sub
    Private Sub btnICV_Click(sender As Object, e As EventArgs)
        ' tipoTramo is set before ShowDialog so the value is in place when the modal dialog runs;
        ' "CV" picks the range type.
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "CV"
        frmTramos.ShowDialog()
    End Sub
    Private Sub GrpNumCil_Click(sender As Object, e As EventArgs) Handles GrpNumCil.Click
        ' Same toggle as the CV group, but the group caption is left unchanged.
        If GrpNumCil.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstNumCil)
            VaciarListas("Dev_LstNumCil", False)
        Else
            MostrarControlesPorProducto()
            GrpNumCil.Size = New System.Drawing.Size(170, 381)
            GrpNumCil.Location = New System.Drawing.Point(640, 8)
            If Dev_LstNumCil.Items.Count = 0 Then
                RellenarListasProducto("Dev_LstNumCil", sender, True)
                Dev_LstNumCil.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        DesmarcarListasDesdeNumCil()
    End Sub
    ''' <summary>
    ''' Clears selections in the lists after cylinder count; for 2wm products that is fuel, CC, CV,
    ''' emissions, weight, price, promotion and model, otherwise gearbox, weight, PMA, price,
    ''' promotion, finishes and version.
    ''' </summary>
    Private Sub DesmarcarListasDesdeNumCil()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstFuel.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstCambio.UnSelectAll()
            Dev_LstPeso.UnSelectAll()
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

#End Region

#Region "NUM CILINDROS"
    Private Sub Dev_LstNumCil_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstNumCil.KeyUp
        ' Forwards key navigation to the mouse handler, as for the other lists.
        Dev_LstNumCil_MouseUp(Dev_LstNumCil, Nothing)
    End Sub
    Private Sub Dev_LstNumCil_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstNumCil.MouseUp
        'EJECUTA LAS LINEAS SIGUIENTES SI SE HA RELLENADO LA LISTA con Carga de listas por configuraciones
        If Not cargando Then
            ' The refill runs before the clearing, so the later lists are rebuilt from the new
            ' cylinder selection first.
            RellenarListasProducto(sender.name, sender, False) 'RELLENA LAS SIGUIENTES LISTA (comb y teatro HASTA X2 E X2-2)
            DesmarcarListasDesdeNumCil()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Clears selections in the lists after gearbox: weight, PMA, price, promotion, finishes and
    ''' version. It has no 2wm branch because the gearbox group exits early for those products.
    ''' </summary>
    Private Sub DesmarcarListasDesdeCambio()
        Dev_LstPeso.UnSelectAll()
        Dev_LstPMA.UnSelectAll()
        Dev_LstPrecio.UnSelectAll()
        Dev_LstPromocion.UnSelectAll()
        Dev_LstAcabados.UnSelectAll()
        Dev_LstVersion.UnSelectAll()
    End Sub
    ''' <summary>
    ''' Clears price, promotion, finishes and version.
    ''' </summary>
    Private Sub DesmarcarListasDesdePMA()
        Dev_LstPrecio.UnSelectAll()
        Dev_LstPromocion.UnSelectAll()
        Dev_LstAcabados.UnSelectAll()
        Dev_LstVersion.UnSelectAll()
    End Sub
    Private Sub GrpCambio_Click(sender As Object, e As EventArgs) Handles GrpCambio.Click
        ' The gearbox filter does nothing for the 2wm products, so the click is ignored.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub
        If GrpCambio.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstCambio)
            VaciarListas("Dev_LstCambio", False)
        Else
            MostrarControlesPorProducto()
            GrpCambio.Size = New System.Drawing.Size(170, 381)
            GrpCambio.Location = New System.Drawing.Point(640, 8)
            ' As with the other groups, a list that already has items returns early and keeps the
            ' later selections.
            If Dev_LstCambio.Items.Count = 0 Then
                RellenarListasProducto("Dev_LstCambio", sender, True)
                Dev_LstCambio.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        DesmarcarListasDesdeCambio()
    End Sub

#Region "CAMBIO"
    Private Sub Dev_LstCambio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstCambio.KeyUp
        Dev_LstCambio_MouseUp(Dev_LstCambio, Nothing)
    End Sub
    Private Sub Dev_LstCambio_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstCambio.MouseUp
        'EJECUTA LAS LINEAS SIGUIENTES SI SE HA RELLENADO LA LISTA con Carga de listas por configuraciones
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False) 'RELLENA LAS SIGUIENTES LISTA (comb y teatro HASTA X2 E X2-2)
            DesmarcarListasDesdeCambio()
        End If
    End Sub
#End Region


    ''' <summary>
    ''' For 2wm products weight is followed by price, promotion and model; for other products PMA
    ''' comes right after weight, so it is cleared as well.
    ''' </summary>
    Private Sub DesmarcarListasDesdePeso()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstPMA.UnSelectAll()
            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub
#Region "PESO"
    Private Sub GrpPeso_Click(sender As Object, e As EventArgs) Handles GrpPeso.Click
        ' There is no width toggle here; for 2wm products weight takes the full-height slot and is
        ' reset on every click.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            MostrarControlesPorProducto()
            With GrpPeso
                .Text = "Peso"
                .Visible = True
                .Location = New System.Drawing.Point(640, 8)
                .Size = New System.Drawing.Size(170, 381)
            End With
            DeseleccionarCombo(Dev_LstPeso)
            ' VaciarListas runs before the fill check below, so in this branch an emptied weight
            ' list is filled again on the same click.
            VaciarListas("Dev_LstPeso", False)
        Else
            MostrarControlesPorProducto()
            ' For other products weight shares the column with PMA: weight spans y 8 to 138 and
            ' PMA starts at 142, leaving a 4-pixel gap.
            With GrpPeso
                .Text = "Peso"
                .Visible = True
                .Location = New System.Drawing.Point(640, 8)
                .Size = New System.Drawing.Size(170, 130)
            End With
            With GrpPMA
                .Text = "PMA"
                .Visible = True
                .Location = New System.Drawing.Point(640, 142)
                .Size = New System.Drawing.Size(170, 130)
            End With
        End If

        ' The Peso and PMA lists are only filled and reset when Peso is empty. The Desmarcar call
        ' is inside this block, so a reopen with items leaves the later selections unchanged.
        If Dev_LstPeso.Items.Count = 0 Then
            RellenarListasProducto("Dev_LstPeso", sender, True)
            Dev_LstPeso.SetSelected(0, False)
            ' PMA is deselected along with weight, so RellenarListasProducto for "Dev_LstPeso" is
            ' expected to fill PMA too.
            Dev_LstPMA.SetSelected(0, False)
            DesmarcarListasDesdePeso()
        End If
    End Sub
    Private Sub btnIPeso_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        frmTramos.tipoTramo = "PESO"
        frmTramos.ShowDialog()
    End Sub
    Private Sub Dev_LstPeso_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPeso.KeyUp
        Dev_LstPeso_MouseUp(Dev_LstPeso, Nothing)
    End Sub
    Private Sub Dev_LstPeso_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPeso.MouseUp
        'EJECUTA LAS LINEAS SIGUIENTES SI SE HA RELLENADO LA LISTA con Carga de listas por configuraciones
        If Not cargando Then
            ' Same refill-then-clear order as the other lists.
            RellenarListasProducto(sender.name, sender, False) 'RELLENA LAS SIGUIENTES LISTA (comb y teatro HASTA X2 E X2-2)
            DesmarcarListasDesdePeso()
        End If
    End Sub

#End Region

#Region "PRECIO"
    ''' <summary>
    ''' For 2wm products price is followed by promotion and model, otherwise by promotion, finishes
    ''' and version.
    ''' </summary>
    Private Sub DesmarcarListasDesdePrecio()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstPromocion.UnSelectAll()
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstPromocion.UnSelectAll()
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Only version comes after finishes, so only its selection is cleared.
    ''' </summary>
    Private Sub DesmarcarListasDesdeAcabado()
        Dev_LstVersion.UnSelectAll()
    End Sub

    Private Sub GrpPrecio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpPrecio.Click
        If GrpPrecio.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstPrecio)
            VaciarListas("Dev_LstPrecio", False)
        Else
            MostrarControlesPorProducto()
            GrpPrecio.Location = New System.Drawing.Point(640, 8)
            GrpPrecio.Size = New System.Drawing.Size(170, 381)
            If Dev_LstPrecio.Items.Count = 0 Then
                RellenarListasProducto("Dev_LstPrecio", sender, True)
                ' Row 0 is passed with False so no row is selected after the fill.
                Dev_LstPrecio.SetSelected(0, False) 'Así deselecciona la primera fila
            Else
                Exit Sub
            End If
        End If
        DesmarcarListasDesdePrecio()
    End Sub
    Private Sub btnIPrecio_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        ' Opens the range dialog with the price range type.
        frmTramos.tipoTramo = "PRECIO"
        frmTramos.ShowDialog()
    End Sub
    Private Sub Dev_LstPrecio_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPrecio.KeyUp
        Dev_LstPrecio_MouseUp(Dev_LstPrecio, Nothing)
    End Sub
    Private Sub Dev_LstPrecio_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPrecio.MouseUp
        'EJECUTA LAS LINEAS SIGUIENTES SI SE HA RELLENADO LA LISTA con Carga de listas por configuraciones
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False) 'RELLENA LAS SIGUIENTES LISTA (comb y teatro HASTA X2 E X2-2)
            DesmarcarListasDesdePrecio()
        End If
    End Sub
#End Region

#Region "Acabados"

    Private Sub Dev_LstAcabados_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAcabados.KeyUp
        Dev_LstAcabados_MouseUp(Dev_LstAcabados, Nothing)
    End Sub

    ''' <summary>
    ''' Same pattern as the other lists, but changing a finish only clears the version selection.
    ''' </summary>
    Private Sub Dev_LstAcabados_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstAcabados.MouseUp
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False)
            DesmarcarListasDesdeAcabado()
        End If
    End Sub
#End Region

#Region "PROMOCION"
    ''' <summary>
    ''' Promotion is followed by model for 2wm products, otherwise by finishes and version.
    ''' </summary>
    Private Sub DesmarcarListasDesdePromocion()
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Dev_LstModelo.UnSelectAll()
        Else
            Dev_LstAcabados.UnSelectAll()
            Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    Private Sub GrpPromocion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpPromocion.Click
        ' The toggle and first-fill logic match the other full-height groups.
        If GrpPromocion.Size.Width = 170 Then
            DeseleccionarCombo(Dev_LstPromocion)
            VaciarListas("Dev_LstPromocion", False)
        Else
            MostrarControlesPorProducto()
            GrpPromocion.Location = New System.Drawing.Point(640, 8)
            GrpPromocion.Size = New System.Drawing.Size(170, 381)
            If Dev_LstPromocion.Items.Count = 0 Then
                RellenarListasProducto("Dev_LstPromocion", sender, True)
                Dev_LstPromocion.SetSelected(0, False)
            Else
                Exit Sub
            End If
        End If
        DesmarcarListasDesdePromocion()
    End Sub

    Private Sub Dev_LstPromocion_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstPromocion.KeyUp
        Dev_LstPromocion_MouseUp(Dev_LstPromocion, Nothing)
    End Sub

    Private Sub Dev_LstPromocion_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstPromocion.MouseUp
        'EJECUTA LAS LINEAS SIGUIENTES SI SE HA RELLENADO LA LISTA con Carga de listas por configuraciones
        If Not cargando Then
            RellenarListasProducto(sender.name, sender, False) 'RELLENA LAS SIGUIENTES LISTA (comb y teatro HASTA X2 E X2-2)
            DesmarcarListasDesdePromocion()
        End If
    End Sub
    Private Sub btnIPromocion_Click(sender As Object, e As EventArgs)
        frmTramos.StartPosition = FormStartPosition.CenterScreen
        ' The range type is passed with its accent, unlike the other range buttons, which use
        ' plain uppercase.
        frmTramos.tipoTramo = "PROMOCIÓN"
        frmTramos.ShowDialog()
    End Sub
#End Region
    ''' <summary>
    ''' Wrapper that starts a version refill; beginInIt is passed straight through as
    ''' RellenarListasProducto's third argument.
    ''' </summary>
    Private Sub CargarListaVersion(sender As Object, beginInIt As Boolean)
        RellenarListasProducto("Dev_LstVersion", sender, beginInIt)
    End Sub

    Private Sub GrpVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpVersion.Click
        ' Version selection is skipped for the 2wm products, which use the model list instead.
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then Exit Sub
        If GrpVersion.Size.Width = 170 Then
            ' Unlike the other groups, the version reset only deselects and does not empty lists.
            DeseleccionarCombo(Dev_LstVersion)
        Else
            ' With finishes access, finishes and version split the column at y 8 and 142, each 130
            ' high. Without it, version takes the full 381-pixel slot.
            If UserInfo.accesoAcabados Then
                MostrarControlesPorProducto()
                GrpAcabados.Text = "Acabados"
                GrpAcabados.Location = New System.Drawing.Point(640, 8)
                GrpAcabados.Size = New System.Drawing.Size(170, 130)
                GrpAcabados.Visible = True

                GrpVersion.Text = "Versión"
                GrpVersion.Visible = True
                GrpVersion.Location = New System.Drawing.Point(640, 142)
                GrpVersion.Size = New System.Drawing.Size(170, 130)
                ' Filling is also skipped while cargando is set, so a click during a load never
                ' starts a second fill.
                If Dev_LstAcabados.Items.Count = 0 AndAlso cargando = False Then
                    RellenarListasProducto("Dev_LstAcabados", sender, True)
                    Dev_LstAcabados.SetSelected(0, False)
                    ' Filling from finishes is expected to fill version too, so both get their
                    ' first row deselected.
                    Dev_LstVersion.SetSelected(0, False)
                End If
            Else
                MostrarControlesPorProducto()
                GrpVersion.Location = New System.Drawing.Point(640, 8)
                GrpVersion.Size = New System.Drawing.Size(170, 381)
                If Dev_LstVersion.Items.Count = 0 AndAlso cargando = False Then
                    RellenarListasProducto("Dev_LstVersion", sender, True)
                    Dev_LstVersion.SetSelected(0, False)
                End If
            End If
        End If
    End Sub

End Class
End Namespace
