Imports DevExpress.XtraEditors
Imports System.Math

Namespace SIMMIX_MAP
    Partial Public Class UC_SeleccionDR
        Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Funciones Publicas"

        Public Sub TiemposAñoMovil()
            'Metemos los datos de un año móvil en el panel de fechas.

            'Veemos si el último mes es el actual o la última foto:
            Dim tipofecha As String = String.Empty

            ' The stored date is compared as text with AñoHasta-MM-dd for the last day of
            ' MesHasta. Only an exact match in that format counts as the current month; any other
            ' value, including the same date in another format, is treated as the last snapshot.
            Select Case dateUser.DateDataUser
                ' Long.Parse throws if MesHasta is not numeric, and this happens before any list
                ' is touched.
                Case UserInfo.AñoHasta & "-" & Long.Parse(UserInfo.MesHasta).ToString("00") & "-" & Long.Parse(GetLastDayMes(UserInfo.MesHasta, UserInfo.AñoHasta)).ToString("00") 'Fecha actual en formato string
                    tipofecha = UserInfo.MesHasta
                Case Else 'Fecha de ultima foto
                    ' With a snapshot the window ends one month earlier. Month 1 wraps to 12,
                    ' which then selects the whole previous year.
                    tipofecha = UserInfo.MesHasta - 1
                    If tipofecha = 0 Then tipofecha = 12
            End Select


            Dim añoD As Long
            Dim mesD As String

            Dim añoH As Long
            Dim mesH As String

            ' A tipofecha of 12 covers Meses(0) to Meses(11) of a single year, so there is no
            ' wrap: AñoHasta when MesHasta is 12, otherwise AñoHasta - 1.
            If tipofecha = 12 Then
                If Long.Parse(UserInfo.MesHasta) = 12 Then
                    añoD = UserInfo.AñoHasta
                Else
                    añoD = UserInfo.AñoHasta - 1
                End If
                mesD = Meses(0)

                añoH = añoD
                mesH = Meses(11)
            Else
                ' Otherwise the window crosses the year boundary. For tipofecha 5 it runs from
                ' Meses(5) of AñoHasta - 1 to Meses(4) of AñoHasta, which is twelve consecutive
                ' indices.
                añoD = UserInfo.AñoHasta - 1
                mesD = Meses(tipofecha)

                añoH = UserInfo.AñoHasta
                If tipofecha - 1 < 0 Then
                    mesH = 0
                Else
                    mesH = Meses(tipofecha - 1)
                End If

            End If


            Dim iControles As Integer

            'Deseleccionamos elementos de las listas
            With Dev_LstAñoDesde
                ' Clearing first leaves only the computed value selected. If no item matches, the
                ' list ends with nothing selected.
                .UnSelectAll()

                For iControles = 0 To .Items.Count - 1
                    ' Year items go through CDbl, so every item in the year lists must be numeric
                    ' text or the loop throws.
                    If CDbl(.Items.Item(iControles).ToString) = añoD Then
                        .SetSelected(iControles, True)
                    End If
                Next iControles
            End With

            With Dev_LstMesDesde
                .UnSelectAll()

                For iControles = 0 To .Items.Count - 1
                    ' Month items are matched by their full text, so the list items must hold the
                    ' same strings as the Meses entries.
                    If .Items.Item(iControles).ToString = mesD Then
                        .SetSelected(iControles, True)
                    End If
                Next iControles
            End With

            With Dev_LstAñoHasta
                .UnSelectAll()

                For iControles = 0 To .Items.Count - 1
                    If CDbl(.Items.Item(iControles).ToString) = añoH Then
                        .SetSelected(iControles, True)
                    End If
                Next iControles
            End With

            With Dev_LstMesHasta
                .UnSelectAll()

                For iControles = 0 To .Items.Count - 1
                    If .Items.Item(iControles).ToString = mesH Then
                        .SetSelected(iControles, True)
                    End If
                Next iControles
            End With

        End Sub


#End Region

#Region "Funciones Privadas"

        ''' <summary>
        ''' Marca las listas con valores en nulo.
        ''' </summary>
        ''' <remarks>Se debe llamar desde los subtambiées</remarks>
        Private Sub DesmarcarListasDesdeLicencias(ByVal incluida As Boolean)
            ' The callers pass True only when the source list has no items. Otherwise the licence
            ' selection is kept and only the lists below it are cleared.
            If incluida Then
                Dev_LstLicencias.UnSelectAll()
            End If

            Dev_LstMercado.UnSelectAll()

            Dev_LstSegCC.UnSelectAll()

            Dev_LstSegmento.UnSelectAll()
            Dev_LstSubSegmento.UnSelectAll()

            Dev_LstMarca.UnSelectAll()

            Dev_LstSerieAño.UnSelectAll()
            Dev_LstSerieMes.UnSelectAll()

            Dev_LstNPtas.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()

            Dev_LstFuel.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()

            Dev_LstPeso.UnSelectAll()

            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()

            Dev_LstModelo.UnSelectAll()
        End Sub


        ''' <summary>
        ''' Pasa licencias y las carga abajo para marcar las seleccionadas
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub GrpLicencias_Click(sender As Object, e As EventArgs) Handles GrpLicencias.Click
            'Cargamos las licencias
            CargarLicencias()

            ' The market selection is cleared on every click, whether or not licences are present.
            ' SegCC is reloaded and then unselected before the filter runs.
            Dev_LstMercado.UnSelectAll()

            'Cargamos los segmentos cc
            CargarSegCC()

            Dev_LstSegCC.UnSelectAll()

            ' With no licence items, the refresh is called with True, and every dependent list,
            ' licences included, is unselected.
            If Dev_LstLicencias.Items.Count > 0 Then
                'Si hay elementos duplicados los quitamos
                DeseleccionarCombo(Dev_LstLicencias)

                'Cargamos los codigos de modelo
                RellenarListasProducto("Dev_LstLicencias", sender, False)

                'desmarcados las listas
                DesmarcarListasDesdeLicencias(False)
            Else
                RellenarListasProducto("Dev_LstLicencias", sender, True)
                DesmarcarListasDesdeLicencias(True)
            End If
        End Sub

        ''' <summary>
        ''' Si se selecciona mediante el teclado, en la lista
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstLicencias_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstLicencias.KeyUp
            ' Keyboard selection reuses the mouse handler and passes Nothing as the event
            ' argument, so the MouseUp handler must never read e.
            Dev_LstLicencias_MouseUp(Dev_LstLicencias, Nothing)
        End Sub

        ''' <summary>
        ''' Lista licencias-Up (evento seleccion).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstLicencias_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstLicencias.MouseUp
            ' While cargando is True, a selection change causes no refresh and no clearing.
            If Not cargando Then
                'Cargamos los codigos de modelo
                RellenarListasProducto(sender.name, sender, False)
                DesmarcarListasDesdeLicencias(False)
            End If
        End Sub


        ''' <summary>
        ''' Marca las listas con valores en nulo.
        ''' </summary>
        ''' <remarks>Se debe llamar desde los subtambè</remarks>
        Private Sub DesmarcarListasDesdeMercado(ByVal incluida As Boolean)
            If incluida Then
                Dev_LstMercado.UnSelectAll()
            End If

            ' The two 2wm products use a shorter set of lists. The other branch also clears
            ' ModelYear, BodyType, Batalla, Traccion, Cambio, PMA, Acabados and Version, and
            ' leaves SegCC selected.
            If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                Dev_LstSegCC.UnSelectAll()

                Dev_LstSegmento.UnSelectAll()
                Dev_LstSubSegmento.UnSelectAll()

                Dev_LstMarca.UnSelectAll()

                Dev_LstSerieAño.UnSelectAll()
                Dev_LstSerieMes.UnSelectAll()

                Dev_LstNPtas.UnSelectAll()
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
                Dev_LstSegmento.UnSelectAll()
                Dev_LstSubSegmento.UnSelectAll()

                Dev_LstMarca.UnSelectAll()
                Dev_LstModelo.UnSelectAll()
                Dev_LstModelYear.UnSelectAll()

                Dev_LstSerieAño.UnSelectAll()
                Dev_LstSerieMes.UnSelectAll()

                Dev_LstBodyType.UnSelectAll()
                Dev_LstBatalla.UnSelectAll()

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
        ''' Pasa mercados y los carga abajo para marcar los seleccionados
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub GrpMercado_Click(sender As Object, e As EventArgs) Handles GrpMercado.Click
            If Dev_LstMercado.Items.Count > 0 Then
                'Si hay elementos duplicados los quitamos
                DeseleccionarCombo(Dev_LstMercado)

                'Cargamos los codigos de modelo
                If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                    RellenarListasProducto("Dev_LstMercado", sender, False)

                    'desmarcados las listas
                    DesmarcarListasDesdeMercado(False)
                Else
                    ' For products other than 2wm, the dependent lists are emptied rather than
                    ' unselected, and RellenarListasProducto is not called. After this click they
                    ' hold no items.
                    Dev_LstSegCC.Items.Clear()

                    Dev_LstSegmento.Items.Clear()
                    Dev_LstSubSegmento.Items.Clear()

                    Dev_LstMarca.Items.Clear()
                    Dev_LstModelo.Items.Clear()
                    Dev_LstModelYear.Items.Clear()

                    'Borro la serie intermedios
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

                    Dev_LstAcabados.Items.Clear()
                    Dev_LstVersion.Items.Clear()
                End If
            Else
                ' When the market list is empty, the refresh runs with True and the market
                ' selection is cleared too.
                RellenarListasProducto("Dev_LstMercado", sender, True)
                DesmarcarListasDesdeMercado(True)
            End If
        End Sub

        ''' <summary>
        ''' Si se selecciona mediante el teclado, en la lista
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstMercado_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMercado.KeyUp
            Dev_LstMercado_MouseUp(Dev_LstMercado, Nothing)
        End Sub


        ''' <summary>
        ''' Lista mercados-Up (evento seleccion).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstMercado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMercado.MouseUp
            If Not cargando Then
                'Cargamos los codigos de modelo
                RellenarListasProducto(sender.name, sender, False)
                DesmarcarListasDesdeMercado(False)
            End If
        End Sub

        ''' <summary>
        ''' Marca las listas con valores en nulo.
        ''' </summary>
        ''' <remarks>Se debe llamar desde los subtambè</remarks>
        Private Sub DesmarcarListasDesdeSegCC(ByVal incluida As Boolean)
            ' Clearing from SegCC ignores the product and always uses the shorter 2wm-style set of
            ' lists.
            If incluida Then
                Dev_LstSegCC.UnSelectAll()
            End If

            Dev_LstSegmento.UnSelectAll()
            Dev_LstSubSegmento.UnSelectAll()

            Dev_LstMarca.UnSelectAll()

            Dev_LstSerieAño.UnSelectAll()
            Dev_LstSerieMes.UnSelectAll()

            Dev_LstNPtas.UnSelectAll()
            Dev_LstNumCil.UnSelectAll()

            Dev_LstFuel.UnSelectAll()
            Dev_LstCC.UnSelectAll()
            Dev_LstCV.UnSelectAll()
            Dev_LstEmisiones.UnSelectAll()

            Dev_LstPeso.UnSelectAll()

            Dev_LstPrecio.UnSelectAll()
            Dev_LstPromocion.UnSelectAll()

            Dev_LstModelo.UnSelectAll()

        End Sub


        ''' <summary>
        ''' Pasa los Codigos de modelo y los carga abajo para marcar
        ''' los modelos seleccionados
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub GrpSegCC_Click(sender As Object, e As EventArgs) Handles GrpSegCC.Click
            ' This keeps the licence pattern. With items present, the SegCC selection is kept and
            ' only the lists below it are cleared; an empty list is refreshed with True and
            ' cleared as well.
            If Dev_LstSegCC.Items.Count > 0 Then
                'Si hay elementos duplicados los quitamos
                DeseleccionarCombo(Dev_LstSegCC)

                'Cargamos los codigos de modelo
                RellenarListasProducto("Dev_LstSegCC", sender, False)

                'desmarcados las listas
                DesmarcarListasDesdeSegCC(False)
            Else
                RellenarListasProducto("Dev_LstSegCC", sender, True)
                DesmarcarListasDesdeSegCC(True)
            End If
        End Sub

        ''' <summary>
        ''' Si se selecciona mediante el teclado, en la lista
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstSegCC_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSegCC.KeyUp
            Dev_LstSegCC_MouseUp(Dev_LstSegCC, Nothing)
        End Sub


        ''' <summary>
        ''' Lista Segcc-Up (evento de seleccion).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstSegCC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSegCC.MouseUp
            If Not cargando Then
                'Cargamos los codigos de modelo
                RellenarListasProducto(sender.name, sender, False)
                DesmarcarListasDesdeSegCC(False)
            End If
        End Sub

        ''' <summary>
        ''' Llamada a la ventana de edicion de los tramos del SegCC
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub btnISegCC_Click(sender As Object, e As EventArgs)
            ' tipoTramo must be set before ShowDialog, which blocks until frmTramos closes. Only
            ' after the dialog closes is the SegCC list reloaded.
            My.Forms.frmTramos.StartPosition = FormStartPosition.CenterScreen
            My.Forms.frmTramos.tipoTramo = "SEGCC"
            My.Forms.frmTramos.ShowDialog()

            CargarSegCC()

        End Sub

        ''' <summary>
        ''' Marca las listas con valores en nulo.
        ''' </summary>
        ''' <remarks>Se debe llamar desde los subtambié</remarks>
        Private Sub DesmarcarListasDesdeSegmento(ByVal incluida As Boolean)
            ' Only lists below Segmento are cleared. Mercado and SegCC keep their selections.
            If incluida Then
                Dev_LstSegmento.UnSelectAll()
            End If

            If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                Dev_LstSubSegmento.UnSelectAll()

                Dev_LstMarca.UnSelectAll()

                Dev_LstSerieAño.UnSelectAll()
                Dev_LstSerieMes.UnSelectAll()

                Dev_LstNPtas.UnSelectAll()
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
                Dev_LstSubSegmento.UnSelectAll()

                Dev_LstMarca.UnSelectAll()
                Dev_LstModelo.UnSelectAll()
                Dev_LstModelYear.UnSelectAll()

                Dev_LstSerieAño.UnSelectAll()
                Dev_LstSerieMes.UnSelectAll()

                Dev_LstBodyType.UnSelectAll()
                Dev_LstNPtas.UnSelectAll()
                Dev_LstTraccion.UnSelectAll()

                Dev_LstFuel.UnSelectAll()
                Dev_LstEmisiones.UnSelectAll()
                Dev_LstCC.UnSelectAll()
                Dev_LstCV.UnSelectAll()

                Dev_LstNumCil.UnSelectAll()
                Dev_LstCambio.UnSelectAll()

                Dev_LstPeso.UnSelectAll()

                Dev_LstPrecio.UnSelectAll()
                Dev_LstPromocion.UnSelectAll()

                Dev_LstAcabados.UnSelectAll()
                Dev_LstVersion.UnSelectAll()
            End If

        End Sub

        ''' <summary>
        ''' Pasa los Segmento y los carga abajo para marcar los modelos seleccionados
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub GrpSegmento_Click(sender As Object, e As EventArgs) Handles GrpSegmento.Click

            ' An empty segment list is refreshed with True, and the segment list itself is
            ' unselected along with the rest.
            If Dev_LstSegmento.Items.Count > 0 Then
                'Si hay elementos duplicados los quitamos
                DeseleccionarCombo(Dev_LstSegmento)

                'Cargamos los codigos de modelo
                RellenarListasProducto("Dev_LstSegmento", sender, False)

                'desmarcados las listas
                DesmarcarListasDesdeSegmento(False)
            Else
                RellenarListasProducto("Dev_LstSegmento", sender, True)
                DesmarcarListasDesdeSegmento(True)
            End If
        End Sub


        ''' <summary>
        ''' Si se selecciona mediante el teclado, en la lista
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstSegmento_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSegmento.KeyUp
            Dev_LstSegmento_MouseUp(Dev_LstSegmento, Nothing)
        End Sub


        ''' <summary>
        ''' Lista segmento-Up (evento seleccion).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstSegmento_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSegmento.MouseUp
            If Not cargando Then
                'Cargamos los codigos de modelo
                RellenarListasProducto(sender.name, sender, False)
                DesmarcarListasDesdeSegmento(False)
            End If
        End Sub

        ''' <summary>
        ''' Marca las listas con valores en nulo.
        ''' </summary>
        ''' <remarks>Se debe llamar desde los subtambié</remarks>
        Private Sub DesmarcarListasDesdeSubsegmento(ByVal incluida As Boolean)
            ' Only lists below SubSegmento are cleared. Segmento stays selected.
            If incluida Then
                Dev_LstSubSegmento.UnSelectAll()
            End If

            If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                Dev_LstMarca.UnSelectAll()

                Dev_LstSerieAño.UnSelectAll()
                Dev_LstSerieMes.UnSelectAll()

                Dev_LstNPtas.UnSelectAll()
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

                Dev_LstMarca.UnSelectAll()
                Dev_LstModelo.UnSelectAll()
                Dev_LstModelYear.UnSelectAll()

                Dev_LstSerieAño.UnSelectAll()
                Dev_LstSerieMes.UnSelectAll()

                Dev_LstBodyType.UnSelectAll()
                Dev_LstNPtas.UnSelectAll()
                Dev_LstTraccion.UnSelectAll()

                Dev_LstFuel.UnSelectAll()
                Dev_LstEmisiones.UnSelectAll()
                Dev_LstCC.UnSelectAll()
                Dev_LstCV.UnSelectAll()

                Dev_LstNumCil.UnSelectAll()
                Dev_LstCambio.UnSelectAll()

                Dev_LstPeso.UnSelectAll()

                Dev_LstPrecio.UnSelectAll()
                Dev_LstPromocion.UnSelectAll()

                Dev_LstAcabados.UnSelectAll()
                Dev_LstVersion.UnSelectAll()
            End If

        End Sub

        ''' <summary>
        ''' Pasa los Codigos de modelo y los carga abajo para marcar
        ''' los modelos seleccionados
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub GrpSubSegmento_Click(sender As Object, e As EventArgs) Handles GrpSubSegmento.Click

            ' An empty sub-segment list is refreshed with True, and the sub-segment list itself is
            ' unselected along with the rest.
            If Dev_LstSubSegmento.Items.Count > 0 Then
                'Si hay elementos duplicados los quitamos
                DeseleccionarCombo(Dev_LstSubSegmento)

                'Cargamos los codigos de modelo
                RellenarListasProducto("Dev_LstSubSegmento", sender, False)

                'desmarcados las listas
                DesmarcarListasDesdeSubsegmento(False)

            Else
                RellenarListasProducto("Dev_LstSubSegmento", sender, True)
                DesmarcarListasDesdeSubsegmento(True)
            End If

        End Sub


        ''' <summary>
        ''' Si se selecciona mediante el teclado, en la lista
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstSubSegmento_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSubSegmento.KeyUp
            Dev_LstSubSegmento_MouseUp(Dev_LstSubSegmento, Nothing)
        End Sub


        ''' <summary>
        ''' Lista Subsegmento-Up (evento seleccion).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub Dev_LstSubSegmento_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSubSegmento.MouseUp
            If Not cargando Then
                'Cargamos los codigos de modelo
                RellenarListasProducto("Dev_LstSubSegmento", sender, False)

                DesmarcarListasDesdeSubsegmento(False)

            End If
        End Sub
#End Region
    End Class
End Namespace
