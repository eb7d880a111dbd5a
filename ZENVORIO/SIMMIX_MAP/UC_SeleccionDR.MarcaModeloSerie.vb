' Drives the brand, model, model year, series year and series month filter lists of a cascading
' selection control. Clicking a group header or releasing a mouse button or key in a list calls
' RellenarListasProducto with that list's name, then one of the Desmarcar methods clears the
' selection of every list below it in the chain. The shared cargando flag holds these handlers
' back while the brand list is loaded and selected from code. The two 2wm product codes use a
' different set of lists and a different group layout than every other product.
Imports DevExpress.XtraEditors


Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits XtraUserControl

#Region "Funciones Submenús"

    ''' <summary>
    ''' Clears the selection of every list below the brand in the chain, and of the brand list too
    ''' when incluida is True. The set of lists depends on UserInfo.Product because the 2wm products
    ''' show a smaller set of filters. In those products the model list comes after the brand, so it
    ''' is cleared here as well.
    ''' </summary>
    Private Sub DesmarcarListasDesdeMarca(ByVal incluida As Boolean)

        If incluida = True Then
            Me.Dev_LstMarca.UnSelectAll()
        End If
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Me.Dev_LstSerieAño.UnSelectAll()
            Me.Dev_LstSerieAño.UnSelectAll()
            Me.Dev_LstSerieMes.UnSelectAll()
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstModelo.UnSelectAll()
        Else
            Me.Dev_LstModelo.UnSelectAll()
            Me.Dev_LstModelYear.UnSelectAll()
            Me.Dev_LstSerieAño.UnSelectAll()
            Me.Dev_LstSerieMes.UnSelectAll()
            Me.Dev_LstBodyType.UnSelectAll()
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstTraccion.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstCambio.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstAcabados.UnSelectAll()
            Me.Dev_LstVersion.UnSelectAll()
        End If
    End Sub
#End Region

#Region "Marca"

    ''' <summary>
    ''' Header click on the brand group. If the list already holds brands, its selection is cleared
    ''' and RellenarListasProducto is called with False; the brand list is then kept out of the
    ''' downstream clearing. If the list is empty, it is filled with True and cleared along with
    ''' everything below it.
    ''' </summary>
    Private Sub GrpMarca_Click(sender As Object, e As System.EventArgs) Handles GrpMarca.Click

        If Me.Dev_LstMarca.Items.Count > 0 Then ' Sólo deselecciona si el control tiene valores
            Call DeseleccionarCombo(Me.Dev_LstMarca)
            Call Me.RellenarListasProducto("Dev_LstMarca", sender, False)
            Call DesmarcarListasDesdeMarca(False)
        Else

            Call Me.RellenarListasProducto("Dev_LstMarca", sender, True)
            Call DesmarcarListasDesdeMarca(True)
        End If

    End Sub


    ''' <summary>
    ''' Opens the brand grouping form modally, with tipoAgrupado set to "MARCAS" before it is shown.
    ''' The form is disposed when the dialog closes.
    ''' </summary>
    Private Sub btnIMarca_Click(sender As Object, e As System.EventArgs)

        With ZENVORIO.frmAgrupadosMarcas
            .StartPosition = FormStartPosition.CenterScreen

            ZENVORIO.frmAgrupadosMarcas.tipoAgrupado = "MARCAS"
            .ShowDialog()
            .Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Keyboard changes follow the same path as mouse selection, so arrow keys refresh the
    ''' dependent lists too. The event args are passed as Nothing because the mouse handler does not
    ''' read them.
    ''' </summary>
    Private Sub Dev_LstMarca_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMarca.KeyUp
        Me.Dev_LstMarca_MouseUp(Me.Dev_LstMarca, Nothing)
    End Sub

    ''' <summary>
    ''' Uses the list's own name as the key for RellenarListasProducto. This is skipped while
    ''' cargando is True, so lists are not refilled halfway through a load done from code.
    ''' </summary>
    Private Sub Dev_LstMarca_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMarca.MouseUp

        If Not cargando Then
            Call Me.RellenarListasProducto(sender.name, sender, False)
            Call DesmarcarListasDesdeMarca(False)
        End If

    End Sub
#End Region

#Region "Marcas Favoritas"

    ''' <summary>
    ''' A right click opens the dialog for editing favourite brands. A left click applies the saved
    ''' favourites to the brand list. Any other button does nothing.
    ''' </summary>
    Private Sub btnMarcasFavoritas_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnMarcasFavoritas.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then 'AÑADE UNA NUEVA MARCA A SUS FAVORITAS
            With frmMarcasFavoritas
                .ShowDialog()
            End With 'frmMarcasFavoritas
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then 'SELECCIONA LAS MARCAS FAVORITAS DEL USUARIO
            SeleccionarMarcasFavoritasUsuario(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Reads the favourite brands stored for the current user, product and database, and selects
    ''' them in the brand list. cargando stays True during the load and selection, and is reset
    ''' before the final MouseUp call. That call checks cargando, so if the reset were moved after
    ''' it, the dependent lists would not be refilled.
    ''' </summary>
    Private Sub SeleccionarMarcasFavoritasUsuario(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        cargando = True

        Dim strSql As String

        ' Every value placed in the query has its single quotes doubled, so a quote inside a value
        ' cannot end the SQL string literal early.
        strSql = "SELECT marcas FROM administracionOnline.dbo.usrMarcasfavoritasOnline  WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and  Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"

        Dim oDs As New DataSet
        oDs = PELRAVEL_Base.WebDs.MyReader(strSql, True, "<SERVICE_KEY>", "Table", UserInfo.DataBase)
        Dim dt As DataTable = oDs.Tables("Table")
        ' When no favourites row exists, the full brand list is still loaded, with nothing
        ' selected. When a row exists, only its first column of the first row is used.
        If dt.Rows.Count > 0 Then
            ' The brands are reloaded only when the list is empty. If brands are already listed,
            ' their current selection is kept and the favourites are added to it.
            If Dev_LstMarca.Items.Count = 0 Then
                CargarMarcas()
            End If

            '  Seleccionamos las marcas

            Dim marcas As String = dt.Rows(0)(0).ToString

            ' The value is split into its brands as frmMarcasFavoritas reads what it saves. Each
            ' piece must equal an item's text exactly to be selected.
            Dim s As Object = frmMarcasFavoritas.SepararMarcas(marcas)
            ' Matching is done on exact text. A favourite with no matching item is ignored, and if
            ' an item text appears twice, Exit For stops at the first one, so only that one is
            ' selected.
            For Each Str As String In s
                For i As Integer = 0 To Dev_LstMarca.Items.Count - 1
                    If Dev_LstMarca.Items(i).ToString = Str Then
                        Me.Dev_LstMarca.SetSelected(i, True)
                        Exit For
                    End If
                Next
            Next
        Else
            CargarMarcas()
        End If

        cargando = False

        ' Runs the normal selection path once, after all favourites are selected, so the dependent
        ' lists are refilled a single time for the whole set.
        Call Dev_LstMarca_MouseUp(Dev_LstMarca, e)

    End Sub

    ''' <summary>
    ''' Rebuilds the brand list from the distinct MARCA values in datos, sorted by brand. An empty
    ''' result leaves the list empty. The final UnSelectAll ensures that no item starts out selected
    ''' after the refill.
    ''' </summary>
    Private Sub CargarMarcas()
        Me.Dev_LstMarca.Items.Clear()

        Dim strSql As String

        strSql = "SELECT distinct MARCA  FROM datos order by marca"

        With Me.Dev_LstMarca
            Dim oDs As New DataSet
            oDs = PELRAVEL_Base.WebDs.MyReader(strSql, True, "<SERVICE_KEY>", "Table", UserInfo.DataBase)

            If oDs.Tables("Table").Rows.Count > 0 Then
                For I As Integer = 0 To oDs.Tables("Table").Rows.Count - 1
                    .Items.Add(oDs.Tables("Table").Rows(I)(0).ToString)
                Next
            End If
            Me.Dev_LstMarca.UnSelectAll()
        End With
    End Sub
#End Region

#Region "Modelo"

    ''' <summary>
    ''' Same pattern as the brand version, one level lower in the chain. In the 2wm products the
    ''' model comes first in the chain, so only the lists that depend on it are cleared and the
    ''' brand is never touched.
    ''' </summary>
    Private Sub DesmarcarListasDesdeModelo(ByVal incluida As Boolean)

        If incluida = True Then
            Me.Dev_LstModelo.UnSelectAll()
        End If
        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Me.Dev_LstSerieAño.UnSelectAll()
            Me.Dev_LstSerieMes.UnSelectAll()
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
        Else
            Me.Dev_LstModelYear.UnSelectAll()
            Me.Dev_LstSerieAño.UnSelectAll()
            Me.Dev_LstSerieMes.UnSelectAll()
            Dev_LstBodyType.UnSelectAll()
            Dev_LstNPtas.UnSelectAll()
            Dev_LstTraccion.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstCambio.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstAcabados.UnSelectAll()
            Me.Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    ''' <summary>
    ''' In the 2wm products the model group works as the main panel. A width of 170 marks it as
    ''' already expanded, because the else branch sets exactly that size. Once it is expanded, a
    ''' click clears the model selection through VaciarListas. Otherwise the panel is expanded to
    ''' 170 by 381 at (640, 8) and filled if empty.
    ''' </summary>
    Private Sub GrpModelo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpModelo.Click

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then

            If GrpModelo.Size.Width = 170 Then   ' 2WM SIEMPRE TIENE 7 PARAMETROS MARCA, MODELO,AÑO SERIE, DESDE AÑO MES SERIE,TIPO DE MOTOR,POTENCIA,CILINDRADA
                Call Me.Dev_LstModelo.UnSelectAll() '  PARA 2WM
                Call Me.VaciarListas("Dev_LstModelo", False) '  PARA 2WM
            Else
                Call MostrarControlesPorProducto()
                With Me.GrpModelo
                    .Size = New System.Drawing.Size(170, 381)
                    .Location = New System.Drawing.Point(640, 8)
                End With
                If Me.Dev_LstModelo.Items.Count <= 0 Then
                    Me.RellenarListasProducto("Dev_LstModelo", sender, True)
                    Me.Dev_LstModelo.UnSelectAll()
                Else
                    ' The panel was already filled, so the click only changes the layout.
                    ' Returning here keeps the downstream selections.
                    Exit Sub
                End If
            End If
            DesmarcarListasDesdeModelo(True)
        Else
            ' Products other than 2wm use the same toggle as the brand header: reset and refill
            ' when items exist, and fill and clear everything when the list is empty.
            If Me.Dev_LstModelo.Items.Count > 0 Then
                Call DeseleccionarCombo(Me.Dev_LstModelo)
                Call Me.RellenarListasProducto("Dev_LstModelo", sender, False)
                Call DesmarcarListasDesdeModelo(False)
            Else
                Call Me.RellenarListasProducto("Dev_LstModelo", sender, True)
                Call DesmarcarListasDesdeModelo(True)
            End If
        End If
    End Sub

    Private Sub Dev_LstModelo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstModelo.KeyUp
        Me.Dev_LstModelo_MouseUp(Me.Dev_LstModelo, Nothing)
    End Sub

    ''' <summary>
    ''' Same as the brand handler: refill keyed by the list name and clear the levels below, unless
    ''' cargando is set.
    ''' </summary>
    Private Sub Dev_LstModelo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstModelo.MouseUp

        If Not cargando Then
            Call Me.RellenarListasProducto(sender.name, sender, False)
            Call DesmarcarListasDesdeModelo(False)
        End If

    End Sub
#End Region

#Region "Modelyear"

    ''' <summary>
    ''' Clears every list that depends on model year, and the model year list itself when incluida
    ''' is True. There is no product branch here, and the wheelbase and PMA lists are included,
    ''' which the brand and model versions do not touch.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSerie(ByVal incluida As Boolean)

        If incluida = True Then
            Me.Dev_LstModelYear.UnSelectAll()
        End If
        Me.Dev_LstSerieAño.UnSelectAll()
        Me.Dev_LstSerieMes.UnSelectAll()
        Me.Dev_LstBodyType.UnSelectAll()
        Me.Dev_LstBatalla.UnSelectAll()
        Me.Dev_LstNPtas.UnSelectAll()
        Me.Dev_LstTraccion.UnSelectAll()
        Me.Dev_LstFuel.UnSelectAll()
        Me.Dev_LstEmisiones.UnSelectAll()
        Me.Dev_LstCC.UnSelectAll()
        Me.Dev_LstCV.UnSelectAll()
        Me.Dev_LstNumCil.UnSelectAll()
        Me.Dev_LstCambio.UnSelectAll()
        Me.Dev_LstPeso.UnSelectAll()
        Me.Dev_LstPMA.UnSelectAll()
        Me.Dev_LstPrecio.UnSelectAll()
        Me.Dev_LstPromocion.UnSelectAll()
        Me.Dev_LstAcabados.UnSelectAll()
        Me.Dev_LstVersion.UnSelectAll()
    End Sub

    ''' <summary>
    ''' Applies only to products other than 2wm. A width of 170 again marks the expanded layout; in
    ''' that state a click deselects the list, refills it and clears downstream. Otherwise the three
    ''' groups are stacked in one column, each 87 high. SerieAño starts at 8 + 87 + 2 = 97 and
    ''' SerieMes at 97 + 87 + 2 = 186, which leaves a 2-pixel gap between them.
    ''' </summary>
    Private Sub GrpModelYear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpModelYear.Click


        If Not (UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012") Then
            If GrpModelYear.Size.Width = 170 Then
                Call Me.DeseleccionarCombo(Me.Dev_LstModelYear)
                Call Me.RellenarListasProducto("Dev_LstModelYear", sender, False)
                Call Me.DesmarcarListasDesdeSerie(True)
            Else
                Call MostrarControlesPorProducto()
                Dim strText As String = String.Empty
                With Me.GrpModelYear
                    .Text = "Model Year"
                    .Size = New System.Drawing.Size(170, 87)
                    .Location = New System.Drawing.Point(640, 8)
                End With
                With Me.GrpSerieAño
                    .Visible = True
                    .Size = New System.Drawing.Size(170, 87)
                    .Location = New System.Drawing.Point(640, 97)
                End With
                With Me.GrpSerieMes
                    .Visible = True
                    .Size = New System.Drawing.Size(170, 87)
                    .Location = New System.Drawing.Point(640, 186)
                End With
                ' The list is filled only on first use. A later expand with items already present
                ' keeps both its selection and the downstream selections.
                If Me.Dev_LstModelYear.Items.Count <= 0 Then
                    Me.RellenarListasProducto("Dev_LstModelYear", sender, True)
                    Call Me.DesmarcarListasDesdeSerie(True)
                End If
            End If
        End If
    End Sub

    Private Sub Dev_LstModelYear_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstModelYear.KeyUp
        Me.Dev_LstModelYear_MouseUp(Me.Dev_LstModelYear, Nothing)
    End Sub

    ''' <summary>
    ''' Also forces a repaint of the control after the dependent lists change.
    ''' </summary>
    Private Sub Dev_LstModelYear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstModelYear.MouseUp

        If Not cargando Then
            Call Me.RellenarListasProducto(sender.name, sender, False)
            Call DesmarcarListasDesdeSerie(False)
            Me.Refresh()
        End If

    End Sub

#End Region

#Region "SerieAño"

    ''' <summary>
    ''' Clears the lists below the series year, and the series year itself when incluida is True. In
    ''' the 2wm products the model list is cleared here as well, because series year can be chosen
    ''' before model there.
    ''' </summary>
    Private Sub DesmarcarListasSerieAño(ByVal incluida As Boolean)

        If incluida = True Then
            Me.Dev_LstSerieAño.UnSelectAll()
        End If

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then

            Me.Dev_LstSerieMes.UnSelectAll()
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstModelo.UnSelectAll()
        Else
            Me.Dev_LstSerieMes.UnSelectAll()
            Me.Dev_LstBodyType.UnSelectAll()
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstTraccion.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstCambio.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstAcabados.UnSelectAll()
            Me.Dev_LstVersion.UnSelectAll()
        End If
    End Sub

    ''' <summary>
    ''' In the 2wm products this follows the model group's expand toggle, with width 170 as the
    ''' expanded marker. For other products the list is always deselected and refilled with True.
    ''' Every path that reaches the end clears the series year and its dependent lists. The early
    ''' Exit Sub, taken when the list is already filled, skips that step.
    ''' </summary>
    Private Sub GrpSerieAño_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpSerieAño.Click


        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then

            If GrpSerieAño.Size.Width = 170 Then ' Solo para 2WM el grupo es Serie Año que coincide con el grupo de Model Year, mantenemos este código para el grupo serie Año
                Call Me.Dev_LstSerieAño.UnSelectAll()
                Call Me.VaciarListas("Dev_LstSerieAño", False) '  PARA 2WM
            Else
                Call MostrarControlesPorProducto()
                With Me.GrpSerieAño
                    .Location = New System.Drawing.Point(640, 8)
                    .Size = New System.Drawing.Size(170, 381)
                End With
                If Me.Dev_LstSerieAño.Items.Count <= 0 Then
                    Me.RellenarListasProducto("Dev_LstSerieAño", sender, True)
                    Me.Dev_LstSerieAño.UnSelectAll()
                Else
                    Exit Sub
                End If
            End If
        Else

            Me.Dev_LstSerieAño.UnSelectAll()
            Call Me.RellenarListasProducto("Dev_LstSerieAño", sender, True)
        End If

        Call DesmarcarListasSerieAño(True)

    End Sub

    Private Sub Dev_LstSerieAño_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSerieAño.KeyUp
        Me.Dev_LstSerieAño_MouseUp(Me.Dev_LstSerieAño, Nothing)
    End Sub

    ''' <summary>
    ''' Refreshes the dependent lists from the series year selection, unless cargando is set.
    ''' </summary>
    Private Sub Dev_LstSerieAño_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSerieAño.MouseUp

        If Not cargando Then
            Call Me.RellenarListasProducto(sender.name, sender, False)
            Call Me.DesmarcarListasSerieAño(False)
        End If

    End Sub

#End Region

#Region "SerieMes"

    ''' <summary>
    ''' Clears only the lists below the series month; there is no flag to clear the series month
    ''' itself. As with the series year, the 2wm branch also clears the model list.
    ''' </summary>
    Private Sub DesmarcarListasDesdeSerieMes()

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstModelo.UnSelectAll()
        Else
            Me.Dev_LstBodyType.UnSelectAll()
            Me.Dev_LstNPtas.UnSelectAll()
            Me.Dev_LstTraccion.UnSelectAll()
            Me.Dev_LstFuel.UnSelectAll()
            Me.Dev_LstEmisiones.UnSelectAll()
            Me.Dev_LstCC.UnSelectAll()
            Me.Dev_LstCV.UnSelectAll()
            Me.Dev_LstNumCil.UnSelectAll()
            Me.Dev_LstCambio.UnSelectAll()
            Me.Dev_LstPeso.UnSelectAll()
            Me.Dev_LstPrecio.UnSelectAll()
            Me.Dev_LstPromocion.UnSelectAll()
            Me.Dev_LstAcabados.UnSelectAll()
            Me.Dev_LstVersion.UnSelectAll()
        End If

    End Sub

    ''' <summary>
    ''' In the 2wm products this uses the same width-170 expand toggle as the model and series year
    ''' groups. For other products the list is deselected and emptied through VaciarListas, then
    ''' RellenarListasProducto is called with False. In both cases, unless the early Exit Sub is
    ''' taken, the downstream lists are cleared at the end.
    ''' </summary>
    Private Sub GrpSerieMes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpSerieMes.Click

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then

            If GrpSerieMes.Width = 170 Then  ' Solo para 2WM el grupo es Serie Mes que coincide con el grupo de Model Year
                Me.Dev_LstSerieMes.UnSelectAll()
                VaciarListas("Dev_LstSerieMes", False) '   PARA 2WM
            Else
                Call Me.MostrarControlesPorProducto()
                With Me.GrpSerieMes
                    .Location = New System.Drawing.Point(640, 8)
                    .Size = New System.Drawing.Size(170, 381)
                End With
                If Me.Dev_LstSerieMes.Items.Count <= 0 Then
                    Me.RellenarListasProducto("Dev_LstSerieMes", sender, True)
                    Me.Dev_LstSerieMes.UnSelectAll()
                Else
                    Exit Sub
                End If
            End If
        Else
            Me.Dev_LstSerieMes.UnSelectAll()
            VaciarListas("Dev_LstSerieMes", False)
            Me.RellenarListasProducto("Dev_LstSerieMes", sender, False)
        End If

        Call Me.DesmarcarListasDesdeSerieMes()

    End Sub

    Private Sub Dev_LstSerieMes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstSerieMes.KeyUp
        Me.Dev_LstSerieMes_MouseUp(Me.Dev_LstSerieMes, Nothing)
    End Sub

    ''' <summary>
    ''' Keyed by the sender's name, like the other list handlers, and skipped while cargando is
    ''' True.
    ''' </summary>
    Private Sub Dev_LstSerieMes_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstSerieMes.MouseUp

        If Not cargando Then
            Call Me.RellenarListasProducto(sender.name, sender, False)
            Call Me.DesmarcarListasDesdeSerieMes()
        End If

    End Sub

#End Region

#Region "Bodytype"

    ''' <summary>
    ''' Clears every list below the body type. It is not split by product and, like the model year
    ''' version, includes the wheelbase and PMA lists.
    ''' </summary>
    Private Sub DesmarcarListasDesdeBodytype()

        Me.Dev_LstBatalla.UnSelectAll()
        Me.Dev_LstNPtas.UnSelectAll()
        Me.Dev_LstTraccion.UnSelectAll()
        Me.Dev_LstFuel.UnSelectAll()
        Me.Dev_LstEmisiones.UnSelectAll()
        Me.Dev_LstCC.UnSelectAll()
        Me.Dev_LstCV.UnSelectAll()
        Me.Dev_LstNumCil.UnSelectAll()
        Me.Dev_LstCambio.UnSelectAll()
        Me.Dev_LstPeso.UnSelectAll()
        Me.Dev_LstPMA.UnSelectAll()
        Me.Dev_LstPrecio.UnSelectAll()
        Me.Dev_LstPromocion.UnSelectAll()
        Me.Dev_LstAcabados.UnSelectAll()
        Me.Dev_LstVersion.UnSelectAll()

    End Sub
#End Region

End Class
End Namespace
