' Handles the selection panel's menu navigation: list mouse-ups refill dependent lists, map-type
' and data tiles record the user's choices, and detail tiles trigger the map. Each detail tile
' raises Aplicar and generates the map only if that handler reports no error. Aplicar treats the
' default captions "Tipo de Mapa" and "Datos" as "nothing chosen", so ActivarMenu must restore
' them before a new round of choices. When hayCambioSeleccion is set, Aplicar calls
' cargarTablaMapasUsuario, which validates dates into VarConsultas, refreshes VarCanales through
' ComprobarSelectores and builds the shared objSIMMIX_Global model. Several handlers also clear
' ultimaConsulta and share the cargando and datosCargados flags.
Imports System.Text
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports NorraNix

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Acts only when the list has a selected item, since SelectedIndex -1 means none. For the
    ''' product "galvaliaVO" the channel list is not reloaded, but its selection is still cleared at
    ''' the end.
    ''' </summary>
    Private Sub Dev_LstRenting_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstRenting.MouseUp
        If Not sender.SelectedIndex = -1 Then
            ultimaConsulta = String.Empty
            If Not UserInfo.Product = "galvaliaVO" Then
                ' DoEvents followed by Refresh lets the list paint the new selection before the
                ' blocking query runs.
                Application.DoEvents()
                sender.Refresh()
                Dim SQLstr As String
                Dim DatosIdUnico As String = String.Empty
                Dim Ds3 As DataSet
                Dim I As Integer

                'Comprobamos qué selectores han sido elegidos en Renting y en AM, y guardamos esta información en la variable global VarCanales
                'Si no hay selección en Renting ó AM, se comprueba el total de renting o am respectivamente, para ver si en los dos puntos de venta está seleccionado los dos tipos de operación. Si en algún punto de venta no está seleccionado los dos tipos de operación (Renting y AM), se almacena solo el valor que esté seleccionado
                ComprobarSelectores()

                ' The channel list is rebuilt from scratch, so channels from the previous renting
                ' selection never remain.
                Dev_LstCanales.Items.Clear()


                ' Var_Renting is pasted straight into the IN list, so ComprobarSelectores must
                ' already have set it to a comma-separated list of SQL literals. Only the product
                ' is quote-escaped by doubling, so O'X becomes 'O''X'.
                SQLstr = "SELECT distinct canal" &
                         " FROM administracionOnline.dbo.canal_subcanal" &
                         " WHERE renting in (" & VarCanales.Var_Renting & ") and product='" & Replace(UserInfo.Product, "'", "''") & "' order by canal"
                'Pasa la selección al motor SQL.
                Ds3 = New DataSet
                ' The DataSet created just above is replaced by the reader's result, which is read
                ' back through the table name "Table" passed here. Only the first column of each
                ' row is used.
                Ds3 = PELRAVEL_Base.WebDs.MyReader(SQLstr, True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)
                ' An empty result leaves the channel list empty, with no message.
                If Ds3.Tables("Table").Rows.Count > 0 Then
                    For I = 0 To Ds3.Tables("Table").Rows.Count - 1
                        Dev_LstCanales.Items.Add(Ds3.Tables("Table").Rows.Item(I).Item(0).ToString)
                    Next
                End If
                Dev_LstCanales.Refresh()
            End If
            ' Runs for every product, so the channel list never keeps a selection after the
            ' renting choice changes.
            Dev_LstCanales.UnSelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Deselects every item by index, one at a time; an empty list makes the loop do nothing.
    ''' </summary>
    Private Sub DesmarcarLista(lst As ListBoxControl)
        Dim i As Integer
        For i = 0 To lst.ItemCount - 1
            lst.SetSelected(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Renting is refilled before channels, so the channel fill runs after the renting list has
    ''' been rebuilt.
    ''' </summary>
    Private Sub GrpRenting_Click(sender As Object, e As EventArgs) Handles GrpRenting.Click
        RellenarRenting()
        RellenarCanales()
    End Sub

    ''' <summary>
    ''' Acts only when the list has a selected item. While cargando is set, the downstream cascade
    ''' is skipped entirely.
    ''' </summary>
    Private Sub Dev_LstAM_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstAM.MouseUp
        If Not sender.SelectedIndex = -1 Then
            ultimaConsulta = String.Empty
            Application.DoEvents()
            sender.Refresh()

            If Not cargando Then
                ' Every geographic list below AM is emptied, and the filter box is cleared and
                ' disabled. Only zones and provinces are refilled here; the other lists stay empty
                ' until later selections fill them.
                Dev_LstZonas.Items.Clear()
                Dev_LstConcesiones.Items.Clear()
                Dev_LstPtosVenta.Items.Clear()
                Dev_LstProvincia.Items.Clear()
                Dev_LstMunicipio.Items.Clear()
                Dev_txtFiltro.Text = String.Empty
                Dev_txtFiltro.Enabled = False
                Dev_LstCP.Items.Clear()

                ' Runs before the refills so that they read the current AM selection from
                ' VarCanales.
                ComprobarSelectores()
                RellenarZonas()
                RellenarProvincias()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when crearDatosUsrMapas returns non-zero, and False when it returns 0.
    ''' Validation errors from ComprobarFechas, such as a missing month, are rethrown unchanged, so
    ''' the caller shows their messages.
    ''' </summary>
    Public Function cargarTablaMapasUsuario(ByVal IdUnico As String) As Boolean
        Try
            Dim whereString As New System.Text.StringBuilder
            ComprobarFechas()

            ' The cube variables are reset to the province and matriculation values, and the
            ' product and territory groupings are cleared before each load.
            VarCubo.VarCuboV = "'Provincia'"
            VarCubo.VarCuboM = "'Matricul.'"
            agrProducto = String.Empty
            agrTerritorio = String.Empty

            ' The numbered message boxes 9, 10 and 11 mark progress through the steps. They appear
            ' only when the registry setting SIMMIX/Entorno/Mensajes is "SI"; the default is "NO".
            If GetSetting("SIMMIX", "Entorno", "Mensajes", "NO") = "SI" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("9")
            End If

            ComprobarSelectores()

            If GetSetting("SIMMIX", "Entorno", "Mensajes", "NO") = "SI" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("10")
            End If

            ' FUNCION QUE GENERA EL CAMPO WHERE PARA LA CUSTODIA
            ZENVORIO.Funciones.PopulateRecordset("", "", False, False)

            If GetSetting("SIMMIX", "Entorno", "Mensajes", "NO") = "SI" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("11")
            End If

            ' The model is built after the selectors and the where step have run, and it is kept
            ' in the shared objSIMMIX_Global.
            objSIMMIX_Global = ZENVORIO.Funciones.crearObjetoSIMMIX_Model()

            Return (Not m_fetchData.crearDatosUsrMapas(objSIMMIX_Global) = 0)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Resets the VarConsultas flags and where strings, then requires all four date lists to have a
    ''' selection, throwing a user-facing message otherwise. It fills every date field that the
    ''' later query steps read.
    ''' </summary>
    Public Sub ComprobarFechas()
        With VarConsultas
            .Saltar = False
            .WhereT = String.Empty
            .WhereM = String.Empty
            .SenderName = String.Empty

            'evalua si las fechas han sido seleccionadas
            If Dev_LstAñoDesde.SelectedItem Is Nothing Then Throw New Exception("Debe seleccionar el año inicial del rango de fecha.")
            If Dev_LstMesDesde.SelectedItem Is Nothing Then Throw New Exception("Debe seleccionar el mes inicial del rango de fecha.")

            If Dev_LstAñoHasta.SelectedItem Is Nothing Then Throw New Exception("Debe seleccionar el año final del rango de fecha.")
            If Dev_LstMesHasta.SelectedItem Is Nothing Then Throw New Exception("Debe seleccionar el mes final del rango de fecha.")

            ' Builds the first day of the start month. For example, year Y with March gives the
            ' string "Y/03/01", which Convert.ToDateTime parses.
            .FechaDesdeFormat = Convert.ToDateTime(String.Format("{0}/{1}/01", Dev_LstAñoDesde.SelectedItem.ToString(), Format(ZENVORIO.Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString()), "00")))
            ' For the end month, Y with February gives "Y0201", which is passed to
            ' fechaFinMesActual. That helper's result must be an 8-digit yyyyMMdd string, or
            ' ParseExact throws.
            .FechaHastaFormat = Date.ParseExact(PELRAVEL_Base.FechasHelper.fechaFinMesActual(Dev_LstAñoHasta.SelectedItem.ToString() & Format(ZENVORIO.Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString()), "00") & "01"), "yyyyMMdd", Nothing)

            ' Derives two text forms of each date: dd-MM-yyyy, as in "01-03-Y", and compact
            ' yyyyMMdd, as in "Y0301".
            .FechaDesde = String.Format("{0:dd-MM-yyyy}", .FechaDesdeFormat)
            .FechaHasta = String.Format("{0:dd-MM-yyyy}", .FechaHastaFormat)
            .FechaDesdeFormat2 = String.Format("{0:yyyyMMdd}", .FechaDesdeFormat)
            .FechaHastaFormat2 = String.Format("{0:yyyyMMdd}", .FechaHastaFormat)


            ' Years are stored as the item text, while months are stored as the number from
            ' NumeroDesdeMes.
            .SelAñoDesde = Dev_LstAñoDesde.SelectedItem.ToString
            .SelAñoHasta = Dev_LstAñoHasta.SelectedItem.ToString
            .SelMesDesde = ZENVORIO.Funciones.NumeroDesdeMes(Dev_LstMesDesde.SelectedItem.ToString)
            .SelMesHasta = ZENVORIO.Funciones.NumeroDesdeMes(Dev_LstMesHasta.SelectedItem.ToString)

            'evalua que la fecha de inicio no es mayor a la fecha de fin
            If (.FechaDesdeFormat > .FechaHastaFormat) Then
                ' The check runs only after both dates are built. The message lists the end date
                ' first as {0} and the start date second as {1}.
                Throw New Exception(String.Format("La fecha de fin ({0:MM-yyyy}) debe ser mayor o igual a la fecha de inicio ({1:MM-yyyy}).", .FechaHastaFormat, .FechaDesdeFormat))
            End If

        End With

    End Sub

    ''' <summary>
    ''' RaiseEvent runs this class's own Cerrar handler, which hides pcFiltros, plus any external
    ''' handlers, before the form menu is re-enabled.
    ''' </summary>
    Private Sub btnCerrar_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnCerrar.ElementClick
        RaiseEvent Cerrar()
        frmMapas.tnpMenu.Enabled = True

    End Sub

    ''' <summary>
    ''' Closes the dropdown, checks only the matriculation tile, renames the category and shows the
    ''' full pane. The cuotas choice hides that pane instead.
    ''' </summary>
    Private Sub MapaMatr_ElementClick(sender As Object, e As NavElementEventArgs) Handles MapaMatr.ElementClick
        TileNavSeleccionDR.HideDropDownWindow()

        'ponemos el tile seleccionado como checked
        MapaMatr.Tile.Checked = True
        MapaCuotas.Tile.Checked = False
        'cambiamos el nombre del TILE
        CambiarNombreTile(TileNavMapa, MapaMatr.TileText)

        UC_SelectorDatosMapa1.MostrarPaneTodo()
    End Sub

    ''' <summary>
    ''' Replacing the "Tipo de Mapa" caption is what lets Aplicar accept a map type. The green
    ''' colour and the checked tile mark the category as chosen.
    ''' </summary>
    Private Sub CambiarNombreTile(TileNav As TileNavCategory, Texto As String)
        TileNav.Caption = Texto
        TileNav.Appearance.BackColor = Color.FromArgb(0, 198, 112)
        TileNav.Tile.Checked = True

        ' Hides the form's own menu dropdown too, and DoEvents repaints it before the caller
        ' continues.
        frmMapas.tnpMenu.HideDropDownWindow()
        Application.DoEvents()
    End Sub

    Private Sub MapaCuotas_ElementClick(sender As Object, e As NavElementEventArgs) Handles MapaCuotas.ElementClick
        'cerramos el menu
        TileNavSeleccionDR.HideDropDownWindow()

        'ponemos el tile seleccionado como checked
        MapaMatr.Tile.Checked = False
        MapaCuotas.Tile.Checked = True

        UC_SelectorDatosMapa1.OcultarPaneTodo()

        ' The data menu is reset to "Datos" only when no data value is chosen yet, so Aplicar will
        ' then ask for one.
        If String.IsNullOrEmpty(UC_SelectorDatosMapa1.ValorDatoMapa) Then
            ActivarMenuDatos()
        End If

        CambiarNombreTile(TileNavMapa, MapaCuotas.TileText)

    End Sub

    ''' <summary>
    ''' Restoring the caption "Datos" makes Aplicar treat the data choice as missing. New Color() is
    ''' Color.Empty, which clears the custom colours.
    ''' </summary>
    Private Sub ActivarMenuDatos()
        NavDatos.Caption = "Datos"

        'activamos el menu de datos
        NavDatos.Enabled = True
        NavDatos.Appearance.BackColor = New Color() 'backcolor
        NavDatos.AppearanceHovered.BackColor = New Color() 'backcolorhovered
    End Sub
    Private Sub NavDatos_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavDatos.ElementClick

        ' Both panels are toggled independently, so they stay in step only if they start with the
        ' same visibility.
        UC_SelectorDatosMapa1.Visible = Not UC_SelectorDatosMapa1.Visible
        pcDatos.Visible = Not pcDatos.Visible

    End Sub

    Private Sub UC_SelectorDatosMapa1_TipoDatoMapaChanged() Handles UC_SelectorDatosMapa1.TipoDatoMapaChanged
        NavDatos.Tag = UC_SelectorDatosMapa1.TipoDatoMapa
    End Sub

    Private Sub UC_SelectorDatosMapa1_ValorDatoMapaChanged(valor As String) Handles UC_SelectorDatosMapa1.ValorDatoMapaChanged

        ' An empty value is ignored, so the previous caption stays. A non-empty value replaces
        ' "Datos", which satisfies Aplicar's data check, and it also closes the data panel.
        If Not String.IsNullOrEmpty(valor) Then
            NavDatos.Caption = valor
            NavDatos.Appearance.BackColor = Color.FromArgb(0, 198, 112)

            frmMapas.lbSender.Text = valor

            pcDatos.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Returns all four menus and the filter and menu colours to their initial state. Until a map
    ''' type and a data value are chosen again, Aplicar rejects.
    ''' </summary>
    Public Sub ActivarMenu()
        ActivarMenuTipoDeMapa()
        ActivarMenuDatos()
        ActivarMenuDetalle()
        ActivarMenuPin()
        frmMapas.NavFiltros.Appearance.BackColor = New Color()
        frmMapas.tnpMenu.Appearance.BackColor = New Color() 'backcolor
    End Sub

    Private Sub ActivarMenuTipoDeMapa()
        'activamos el menu de Tipo de Mapa
        TileNavMapa.Caption = "Tipo de Mapa"
        'desmarcamos los que et están seleccionados
        TileNavMapa.Tile.Checked = False
        MapaMatr.Tile.Checked = False
        MapaCuotas.Tile.Checked = False
        TileNavMapa.Enabled = True
        TileNavMapa.Appearance.BackColor = New Color() 'backcolor
        TileNavMapa.AppearanceHovered.BackColor = New Color() 'backcolorhovered
    End Sub

    Private Sub ActivarMenuDetalle()
        TileNavGenerar.Caption = "Detalle"
        TileNavGenerar.Tile.Checked = False

        'activamos el menu de Detalle
        TileNavGenerar.Enabled = True
        TileNavGenerar.Appearance.BackColor = New Color() 'backcolor
        TileNavGenerar.AppearanceHovered.BackColor = New Color() 'backcolorhovered

        DetallePDeVenta.Tile.Checked = False
        DetalleCodPost.Tile.Checked = False
        DetalleConcesiones.Tile.Checked = False
        DetalleRegiones.Tile.Checked = False
        Detallezonas.Tile.Checked = False
        DetalleProvincias.Tile.Checked = False
    End Sub


    Private Sub ActivarMenuPin()
        frmMapas.TileNavPin.Enabled = True
        frmMapas.TileNavPin.Appearance.BackColor = New Color() 'backcolor
        frmMapas.TileNavPin.AppearanceHovered.BackColor = New Color() 'backcolorhovered
    End Sub

    ''' <summary>
    ''' isError is ByRef, so whoever raised Aplicar reads the result. The caption checks run first.
    ''' Data is reloaded only when hayCambioSeleccion is set; otherwise isError is left as passed
    ''' in.
    ''' </summary>
    Private Sub UC_SeleccionDR1_Aplicar(ByRef isError As Boolean) Handles Me.Aplicar


        If TileNavMapa.Caption = "Tipo de Mapa" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Por favor, elija un tipo de mapa", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            isError = True
            Exit Sub
        End If

        If NavDatos.Caption = "Datos" Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Por favor, elija el dato a representar en el mapa", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            isError = True
            Exit Sub
        End If

        If hayCambioSeleccion Then

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Try
                ' The progress chart is shown and painted with DoEvents before the blocking load
                ' starts.
                startProgressChart.mostrarProgressChart(0, Me.FindForm(), 50, 10, False, "Preparando datos seleccionados...")
                Application.DoEvents()
                datosCargados = cargarTablaMapasUsuario(UserInfo.IdUnico)

                If datosCargados Then
                    frmMapas.pcFiltros.Visible = False
                    startProgressChart.ocultarProgressChart()
                    ' Clearing the flag only on success means the next Aplicar skips the reload,
                    ' while a failure path keeps it set so a retry reloads.
                    hayCambioSeleccion = False
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    isError = True
                    startProgressChart.ocultarProgressChart()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    DevExpress.XtraEditors.XtraMessageBox.Show("Error al crear la tabla con los datos seleccionados", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Catch ex As Exception
                isError = True
                datosCargados = False
                ' After an exception the flag is forced back to True, so the next Aplicar tries
                ' the load again.
                hayCambioSeleccion = True
                startProgressChart.ocultarProgressChart()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message + vbCrLf + ex.StackTrace + If(ex.InnerException IsNot Nothing, vbCrLf + ex.InnerException.Message, ""), "Error al aplicar selección", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If


    End Sub

    Private Sub UC_SeleccionDR1_Cerrar() Handles Me.Cerrar
        frmMapas.pcFiltros.Visible = False

    End Sub

    ''' <summary>
    ''' Opening the map-type menu hides the data panels.
    ''' </summary>
    Private Sub TileNavMapa_ElementClick(sender As Object, e As NavElementEventArgs) Handles TileNavMapa.ElementClick
        pcDatos.Visible = False
        UC_SelectorDatosMapa1.Visible = False

    End Sub

    ''' <summary>
    ''' Opening the detail menu hides the data panels as well.
    ''' </summary>
    Private Sub TileNavDetalle_ElementClick(sender As Object, e As NavElementEventArgs) Handles TileNavGenerar.ElementClick
        pcDatos.Visible = False
        UC_SelectorDatosMapa1.Visible = False

    End Sub

    ''' <summary>
    ''' Options 1 to 4 map to the filters, map type, data and detail menus; any other value does
    ''' nothing. Option 1 also shows or hides the filter panel.
    ''' </summary>
    Public Sub BloquearDesbloquearMenus(opcion As Integer, desbloquear As Boolean)
        Select Case opcion
            Case 1
                frmMapas.pcFiltros.Visible = desbloquear
                frmMapas.NavFiltros.Enabled = desbloquear
            Case 2
                TileNavMapa.Enabled = desbloquear
            Case 3
                NavDatos.Enabled = desbloquear
            Case 4
                TileNavGenerar.Enabled = desbloquear
        End Select
    End Sub

    ''' <summary>
    ''' Checks only this tile among the six detail tiles and repaints before raising Aplicar, with
    ''' isError starting as False. Only if no handler set isError does it hide the filters, store
    ''' the detail name in TileNavGenerar.Tag and generate the map with that name.
    ''' </summary>
    Private Sub DetalleCodPost_ElementClick(sender As Object, e As NavElementEventArgs) Handles DetalleCodPost.ElementClick


        'Recoge el estado de los botones cuando da al Aplicar.
        DetallePDeVenta.Tile.Checked = False
        DetalleProvincias.Tile.Checked = False
        DetalleCodPost.Tile.Checked = True
        DetalleRegiones.Tile.Checked = False
        Detallezonas.Tile.Checked = False
        DetalleConcesiones.Tile.Checked = False

        Me.Refresh()
        Dim isError As Boolean

        RaiseEvent Aplicar(isError)

        If Not isError Then
            frmMapas.pcFiltros.Visible = False
            TileNavGenerar.Tag = DetalleCodPost.TileText
            frmMapas.Mapa_Generar(DetalleCodPost.TileText)
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the postal-code tile, with concessions as the only checked detail.
    ''' </summary>
    Private Sub DetalleConcesiones_ElementClick(sender As Object, e As NavElementEventArgs) Handles DetalleConcesiones.ElementClick

        'Recoge el estado de los botones cuando da al Aplicar.
        DetallePDeVenta.Tile.Checked = False
        DetalleProvincias.Tile.Checked = False
        DetalleCodPost.Tile.Checked = False
        DetalleRegiones.Tile.Checked = False
        Detallezonas.Tile.Checked = False
        DetalleConcesiones.Tile.Checked = True

        Me.Refresh()
        Dim isError As Boolean
        RaiseEvent Aplicar(isError)

        If Not isError Then
            frmMapas.pcFiltros.Visible = False
            TileNavGenerar.Tag = DetalleConcesiones.TileText
            frmMapas.Mapa_Generar(DetalleConcesiones.TileText)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the postal-code tile, with points of sale as the only checked detail.
    ''' </summary>
    Private Sub DetallePDeVenta_ElementClick(sender As Object, e As NavElementEventArgs) Handles DetallePDeVenta.ElementClick

        'Recoge el estado de los botones cuando da al Aplicar.
        DetallePDeVenta.Tile.Checked = True
        DetalleProvincias.Tile.Checked = False
        DetalleCodPost.Tile.Checked = False
        DetalleRegiones.Tile.Checked = False
        Detallezonas.Tile.Checked = False
        DetalleConcesiones.Tile.Checked = False

        Me.Refresh()
        Dim isError As Boolean
        RaiseEvent Aplicar(isError)

        If Not isError Then
            frmMapas.pcFiltros.Visible = False
            TileNavGenerar.Tag = DetallePDeVenta.TileText
            frmMapas.Mapa_Generar(DetallePDeVenta.TileText)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the postal-code tile, with provinces as the only checked detail.
    ''' </summary>
    Private Sub DetalleProvincias_ElementClick(sender As Object, e As NavElementEventArgs) Handles DetalleProvincias.ElementClick
        'Recoge el estado de los botones cuando da al Aplicar.
        DetallePDeVenta.Tile.Checked = False
        DetalleProvincias.Tile.Checked = True
        DetalleCodPost.Tile.Checked = False
        DetalleRegiones.Tile.Checked = False
        Detallezonas.Tile.Checked = False
        DetalleConcesiones.Tile.Checked = False
        Me.Refresh()
        Dim isError As Boolean

        RaiseEvent Aplicar(isError)

        If Not isError Then
            frmMapas.pcFiltros.Visible = False
            TileNavGenerar.Tag = DetalleProvincias.TileText
            frmMapas.Mapa_Generar(DetalleProvincias.TileText)
        End If
    End Sub
End Class
End Namespace
