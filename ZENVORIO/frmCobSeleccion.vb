' Lets the user pick a network, a month range, sales channels and a territory level, then either
' recalculates the stored coverage data for the chosen network or opens grid and map report
' windows with those choices. On load, the form fills the channel and network lists. It finds the
' most recent coverage load for the user's brand and preselects that network, and the territory
' lists are filled on demand when the territory option changes. The fields idRed and marcaRed are
' shared state: they are set by the load lookup, by network selection or by a recalculation, and
' they are read by the zone and concession queries and by the report launch. The cargando flag is
' raised while code changes list selections, so that the selection event handlers do not treat
' those changes as user actions.
Imports PELRAVEL_Base
Imports ZENVORIO.Declaraciones
Imports DevExpress.XtraEditors

Public Class frmCobSeleccion
    ''' <summary>
    ''' Raised while the form or a list is being filled; lstRedes_SelectedIndexChanged and
    ''' lstZonas_MouseUp do nothing while it is True.
    ''' </summary>
    Dim cargando As Boolean
    ''' <summary>
    ''' Network id, kept as a string because it is concatenated directly into SQL text. An empty
    ''' string means no load exists for the current network.
    ''' </summary>
    Dim idRed As String
    ''' <summary>
    ''' Brand value written to MARCA by a recalculation and passed to the report forms; set only in
    ''' CalcularRed.
    ''' </summary>
    Dim marcaRed As String
    ''' <summary>
    ''' Name of the network of the latest load, used for the button caption built in CalcularRed.
    ''' </summary>
    Dim nombreRed As String = ""
    ''' <summary>
    ''' Timestamp of the latest load found by CalcularRed.
    ''' </summary>
    Dim fechaCarga As Date

    ''' <summary>
    ''' The order matters: CalcularRed walks the items of lstRedes to select the loaded network, so
    ''' CargarRedes must already have bound that list.
    ''' </summary>
    Private Sub frmCobSeleccion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Keeps lstRedes_SelectedIndexChanged from firing its query while CargarRedes and
        ' CalcularRed change the selection.
        cargando = True
        CargarFechas()
        CargarCanales()
        CargarRedes()

        ' Leaves only the national group visible, with the same layout as option 0 in
        ' rgrpTerritorio_SelectedIndexChanged.
        grpProvincias.Visible = False
        grpZonas.Visible = False
        grpConcesiones.Visible = False

        grpEspaña.Visible = True
        grpEspaña.Location = New Point(220, 271)
        grpEspaña.Size = New Size(229, 192)
        lstEspaña.Size = New Size(223, 168)

        ' Runs before CargarEspaña and after the network list is bound. Any selection change it
        ' makes is ignored by the handler because cargando is still True, so the "Calcular"
        ' caption it sets is kept.
        CalcularRed()

        CargarEspaña()

        ' From here on, user changes to the network list run the selection handler.
        cargando = False
    End Sub

    Private Sub CargarFechas()
        ' Both pickers start on the current day. btnCalcular_Click later widens them to whole
        ' months, so only the month and year chosen matter.
        txtDesde.EditValue = Now
        txtHasta.EditValue = Now
    End Sub

    Private Sub CargarCanales()
        Dim dtsAux As New DataSet
        Try
            ' Reads the distinct channel values. If the query throws, the message box is shown and
            ' the list stays empty.
            dtsAux = WebDs.MyReader("select distinct canales from matrix_a order by 1 ", True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                With lstCanales
                    .DisplayMember = "canales"
                    .ValueMember = "canales"
                    .DataSource = dtsAux.Tables("Table")
                End With
                ' Deselects the first row after binding, so the first channel is not picked when
                ' the form opens.
                lstCanales.SetSelected(0, False)
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando lista de canales: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub CargarRedes()
        Dim dtsAux As New DataSet
        Try
            ' Networks are filtered by the user's company, with each single quote doubled so the
            ' value stays a valid SQL string literal. For example, a name with one apostrophe is
            ' sent with two.
            dtsAux = WebDs.MyReader("SELECT ID_RED,nombre " & _
                                    "FROM redes_7 " & _
                                    "WHERE EMPRESA = '" & Replace(UserInfo.nombreRed, "'", "''") & "' " & _
                                    "order by nombre ", True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                With lstRedes
                    .DisplayMember = "nombre"
                    .ValueMember = "ID_RED"
                    .DataSource = dtsAux.Tables("Table")
                End With
                ' Clears the first-row selection. CalcularRed may then select the network that has
                ' the latest load.
                lstRedes.SetSelected(0, False)
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando lista de canales: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the most recent coverage load for the user's brand. It stores that load's network
    ''' id, brand, name and time in the fields, selects that network in lstRedes and shows the load
    ''' time on the report button.
    ''' </summary>
    Private Sub CalcularRed()
        Dim dtsAux As New DataSet
        Try
            ' Ordering by FECHA_CARGA descending makes Rows(0) the newest load when the brand has
            ' several.
            dtsAux = WebDs.MyReader("Select * " & _
                                    "from dbo.Carga_Cobertura_Marcas_Pv " & _
                                    "where MARCA = '" & Replace(UserInfo.nombreGeoRedes, "'", "''") & "' " & _
                                    "order by FECHA_CARGA desc ", True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                ' These values become the defaults for zone and concession queries, recalculation
                ' and report launch until the user picks another network.
                idRed = dtsAux.Tables("Table").Rows(0).Item("ID_RED").ToString()
                marcaRed = dtsAux.Tables("Table").Rows(0).Item("MARCA").ToString()
                nombreRed = dtsAux.Tables("Table").Rows(0).Item("NOMBRE").ToString()
                fechaCarga = Convert.ToDateTime(dtsAux.Tables("Table").Rows(0).Item("FECHA_CARGA").ToString())
                ' Selects only the row whose ID_RED matches the loaded network and deselects every
                ' other row.
                For r As Integer = 0 To lstRedes.ItemCount - 1
                    If DirectCast(lstRedes.GetItem(r), System.Data.DataRowView)("ID_RED").ToString() = idRed Then
                        lstRedes.SetSelected(r, True)
                    Else
                        lstRedes.SetSelected(r, False)
                    End If
                Next
                ' Shows the load time as dd/MM/yyyy HH:mm, padded to two digits. For example, 9:05
                ' on the 3rd of the 7th month is shown as 03/07/… 09:05.
                btnMostrar.Text = "Calcular - datos: " & nombreRed & " (" & fechaCarga.Day.ToString.PadLeft(2, "0") & _
                                             "/" & fechaCarga.Month.ToString.PadLeft(2, "0") & _
                                             "/" & fechaCarga.Year & _
                                             " " & fechaCarga.Hour.ToString.PadLeft(2, "0") & _
                                             ":" & fechaCarga.Minute.ToString.PadLeft(2, "0") & ")"
            Else
                ' With no load found, idRed is empty and the brand falls back to the user setting.
                ' A later recalculation still writes MARCA from marcaRed.
                idRed = ""
                marcaRed = UserInfo.nombreGeoRedes
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando lista de canales: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' When the user picks a network, checks whether coverage data has been loaded for it. It then
    ''' updates the button caption, its enabled state and the idRed field.
    ''' </summary>
    Private Sub lstRedes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRedes.SelectedIndexChanged
        If Not cargando Then
            Dim sSQL As String = ""
            ' These locals hide the fields of the same name. The field is written only through
            ' Me.idRed below.
            Dim idRed As String = ""
            ' Exits when the list is empty or nothing is selected, for example after the user
            ' deselects every row.
            If (lstRedes.ItemCount = 0 Or lstRedes.SelectedIndex = -1) Then Exit Sub
            Dim infoRedselected As System.Data.DataRowView
            Dim nombreRed As String = ""
            infoRedselected = DirectCast(lstRedes.GetItem(lstRedes.SelectedIndex), System.Data.DataRowView)
            idRed = infoRedselected("ID_RED").ToString()
            nombreRed = infoRedselected("nombre").ToString()

            ' The id is concatenated without quotes, so it must be numeric text taken from the
            ' bound ID_RED column.
            sSQL = "Select * " & _
                   "from dbo.Carga_Cobertura_Marcas_Pv " & _
                   "where ID_RED=" & idRed
            Dim dtsAux As DataSet = Nothing
            If sSQL.Length > 0 Then dtsAux = WebDs.MyReader(sSQL, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                Dim fechaCarga As Date
                ' Takes FECHA_CARGA from the first returned row and converts it to Date
                ' implicitly.
                fechaCarga = dtsAux.Tables("Table").Rows(0).Item("FECHA_CARGA")
                btnMostrar.Text = "Mostrar - datos: " & nombreRed & " (" & fechaCarga.Day.ToString.PadLeft(2, "0") & _
                                             "/" & fechaCarga.Month.ToString.PadLeft(2, "0") & _
                                             "/" & fechaCarga.Year & _
                                             " " & fechaCarga.Hour.ToString.PadLeft(2, "0") & _
                                             ":" & fechaCarga.Minute.ToString.PadLeft(2, "0") & ")"
                ' Only a network with load data becomes the current one for zone and concession
                ' queries and for the reports.
                Me.idRed = idRed
                btnMostrar.Enabled = True
            Else
                ' With no load data, the report button is disabled and idRed is cleared, so no
                ' report can be launched for this network.
                btnMostrar.Text = "No hay datos cargados de la red"
                Me.idRed = ""
                btnMostrar.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches which territory group is visible, resizes it and fills its list. The index matches
    ''' the listaIds building in btnCalcular_Click: 0 national, 1 provinces, 2 zones, 3 concessions.
    ''' </summary>
    Private Sub rgrpTerritorio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgrpTerritorio.SelectedIndexChanged
        Select Case rgrpTerritorio.SelectedIndex
            ' Restores exactly the layout used at load time.
            Case 0 'España
                grpProvincias.Visible = False
                grpZonas.Visible = False
                grpConcesiones.Visible = False

                grpEspaña.Visible = True
                grpEspaña.Location = New Point(220, 271)
                grpEspaña.Size = New Size(229, 192)
                lstEspaña.Size = New Size(223, 168)
                ' Repaints the form before the list is loaded, so the new layout is visible while
                ' the query runs.
                Me.Update()
                CargarEspaña()
            Case 1 'provincias
                grpProvincias.Visible = True
                grpZonas.Visible = False
                grpConcesiones.Visible = False

                grpEspaña.Visible = False

                grpProvincias.Size = New Size(229, 192)
                lstProvincias.Size = New Size(223, 168)
                Me.Update()
                CargarProvincias()
            ' Shows zones only, at their current location.
            Case 2 'zonas
                grpProvincias.Visible = False
                grpZonas.Visible = True
                grpConcesiones.Visible = False

                grpEspaña.Visible = False

                grpZonas.Size = New Size(142, 137)
                Me.Update()
                CargarZonas()
            ' Shows zones beside concessions. The zone group is moved so that both fit, and zone
            ' selections filter the concession list through lstZonas_MouseUp.
            Case 3 'concesiones
                grpProvincias.Visible = False
                grpZonas.Visible = True
                grpConcesiones.Visible = True

                grpEspaña.Visible = False

                grpZonas.Location = New Point(8, 68)
                grpZonas.Size = New Size(142, 137)
                grpConcesiones.Size = New Size(230, 137)
                Me.Update()
                CargarZonas()
                ' Called without a filter, so every concession of the current network is listed
                ' until zones are picked.
                CargarConcesiones()
        End Select
    End Sub

    ''' <summary>
    ''' Builds the three national territories in memory with fixed ids 0, 1 and 2. These ids are
    ''' what btnCalcular_Click sends in listaIds for option 0.
    ''' </summary>
    Private Sub CargarEspaña()
        Dim dtsAux As New DataTable
        dtsAux.Columns.Add("Id")
        dtsAux.Columns.Add("Territorio")
        Dim row As DataRow = dtsAux.NewRow()
        row.Item("Id") = 0
        row.Item("Territorio") = "Península y Baleares"
        dtsAux.Rows.Add(row)
        Dim row2 As DataRow = dtsAux.NewRow()
        row2.Item("Id") = 1
        row2.Item("Territorio") = "Canarias"
        dtsAux.Rows.Add(row2)
        Dim row3 As DataRow = dtsAux.NewRow()
        row3.Item("Id") = 2
        row3.Item("Territorio") = "Ceuta y Melilla"
        dtsAux.Rows.Add(row3)
        With lstEspaña
            .DisplayMember = "Territorio"
            .ValueMember = "Id"
            .DataSource = dtsAux
        End With
        ' Leaves the first territory unselected after binding.
        lstEspaña.SetSelected(0, False)
    End Sub
    ''' <summary>
    ''' Loads provinces ordered by name. Only ids below 53 are kept.
    ''' </summary>
    Private Sub CargarProvincias()
        Dim dtsAux As New DataSet
        Try
            ' The SQL left-pads the id to two characters, so province 8 is returned as the string
            ' "08". That string is what ends up in listaIds.
            dtsAux = WebDs.MyReader("select RIGHT('00' + CONVERT(VARCHAR(2), IdProv), 2) as IdProv,provincia " & _
                                    "from [administracionOnline].dbo.ProvinciasDefaultOnline " & _
                                    "where idProv < 53 " & _
                                    "order by 2 ", True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                With lstProvincias
                    .DisplayMember = "provincia"
                    .ValueMember = "IdProv"
                    .DataSource = dtsAux.Tables("Table")
                End With
                ' Deselects every row, so the user starts with no province chosen.
                For r As Integer = 0 To lstProvincias.ItemCount - 1
                    lstProvincias.SetSelected(r, False)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando lista de provincias: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the zones of the network held in the idRed field, so it depends on that field being
    ''' set by load, selection or recalculation.
    ''' </summary>
    Private Sub CargarZonas()
        Dim dtsAux As New DataSet

        Try
            dtsAux = WebDs.MyReader("select IDZONA,NOMBRE " & _
                                    "from zona_redes_7 " & _
                                    "where ID_RED =" & idRed, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            ' Raised while binding and deselecting zones, so lstZonas_MouseUp ignores these
            ' changes.
            cargando = True
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                With lstZonas
                    .DisplayMember = "NOMBRE"
                    .ValueMember = "IDZONA"
                    .DataSource = dtsAux.Tables("Table")
                End With
                ' Clears all zone selections. In concessions mode, the concession list therefore
                ' starts unfiltered.
                For r As Integer = 0 To lstZonas.ItemCount - 1
                    lstZonas.SetSelected(r, False)
                Next
            End If
            cargando = False
        Catch ex As Exception
            MessageBox.Show("Error cargando lista de provincias: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the concessions of the current network. When filtro is given, only those in the listed
    ''' zones are loaded.
    ''' </summary>
    Private Sub CargarConcesiones(Optional ByVal filtro As String = "")
        Dim sSQL As String = ""
        Dim dtsAux As New DataSet
        Try
            sSQL = "select IDCONCESION,NOMBRE "
            sSQL = sSQL & "from concesion_redes_7 "
            sSQL = sSQL & "where ID_RED = " & idRed
            If filtro <> "" Then
                ' filtro is a comma-separated list of zone ids without quotes. For example, "3,7"
                ' becomes "and IDZONA in (3,7)".
                sSQL = sSQL & " and IDZONA in (" & filtro & ") "
            End If
            sSQL = sSQL & "order by 2 "
            dtsAux = WebDs.MyReader(sSQL, True, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
            ' The list is cleared and rebound only when the query returns rows. With zero rows,
            ' the previous contents stay.
            If dtsAux.Tables("Table").Rows.Count > 0 Then
                ' Clears any leftover items before the new table is bound as the data source.
                lstConcesiones.Items.Clear()
                With lstConcesiones
                    .DisplayMember = "NOMBRE"
                    .ValueMember = "IDCONCESION"
                    .DataSource = dtsAux.Tables("Table")
                End With
                ' Deselects every concession, so btnCalcular_Click will ask for at least one
                ' choice.
                For r As Integer = 0 To lstConcesiones.ItemCount - 1
                    lstConcesiones.SetSelected(r, False)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando lista de provincias: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' In concessions mode, each mouse release on the zone list reloads the concessions, filtered
    ''' by the zones that are selected at that moment.
    ''' </summary>
    Private Sub lstZonas_MouseUp(sender As Object, e As MouseEventArgs) Handles lstZonas.MouseUp
        Dim PuntosSeleccionados As System.Data.DataRowView
        Dim filtro As String = ""
        If Not cargando Then
            ' Filtering applies only in concessions mode; in zones mode, selection just feeds
            ' listaIds.
            If rgrpTerritorio.SelectedIndex <> 3 Then Exit Sub
            ' With no zone selected, the concession list is left as it is.
            If lstZonas.SelectedItems.Count = 0 Then Exit Sub
            For l As Integer = 0 To lstZonas.SelectedItems.Count - 1
                PuntosSeleccionados = lstZonas.SelectedItems(l)
                If filtro.Length > 0 Then filtro = filtro & ","
                ' Joins the selected zone ids with commas. For example, selecting zones 3 and 7
                ' gives "3,7".
                filtro = filtro & PuntosSeleccionados("IDZONA").ToString()
            Next
            CargarConcesiones(filtro)
        End If
    End Sub

    ''' <summary>
    ''' Deselects all zones and reloads every concession. cargando is raised meanwhile so the mouse
    ''' handler does not react.
    ''' </summary>
    Private Sub grpZonas_Click(sender As Object, e As EventArgs)
        cargando = True
        For r As Integer = 0 To lstZonas.ItemCount - 1
            lstZonas.SetSelected(r, False)
        Next
        CargarConcesiones()
        cargando = False
    End Sub

    ''' <summary>
    ''' Deselects every concession in the list.
    ''' </summary>
    Private Sub grpConcesiones_Click(sender As Object, e As EventArgs)
        For r As Integer = 0 To lstConcesiones.ItemCount - 1
            lstConcesiones.SetSelected(r, False)
        Next
    End Sub

    ''' <summary>
    ''' Deselects every province in the list.
    ''' </summary>
    Private Sub grpProvincias_Click(sender As Object, e As EventArgs)
        For r As Integer = 0 To lstProvincias.ItemCount - 1
            lstProvincias.SetSelected(r, False)
        Next
    End Sub

    ''' <summary>
    ''' Deselects every national territory in the list.
    ''' </summary>
    Private Sub grpEspaña_Click(sender As Object, e As EventArgs)
        For r As Integer = 0 To lstEspaña.ItemCount - 1
            lstEspaña.SetSelected(r, False)
        Next
    End Sub

    ''' <summary>
    ''' Validates the choices and turns them into parameters: a month range, a quoted channel list
    ''' and an id list for the territory level. It then opens the grid, the map or both with those
    ''' values.
    ''' </summary>
    Private Sub btnCalcular_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        ' Closes and disposes any report form already open. The default instance used below is
        ' then a new form that receives the new parameters.
        If FormsOpen.GridCoberturas Then
            frmGridCoberturas.Close()
            frmGridCoberturas.Dispose()
        End If

        If FormsOpen.Mapacoberturas Then
            frmMapaCoberturas.Close()
            frmMapaCoberturas.Dispose()
        End If

        ' desde is moved to the first day of its month.
        Dim desde As Date = New Date(Convert.ToDateTime(txtDesde.EditValue).Year, Convert.ToDateTime(txtDesde.EditValue).Month, 1)
        Dim hasta As Date = New Date(Convert.ToDateTime(txtHasta.EditValue).Year, Convert.ToDateTime(txtHasta.EditValue).Month, 1)
        ' hasta becomes the last day of its month. For example, any day in a 30-day month becomes
        ' day 30, because the code takes the 1st, adds one month and subtracts one day.
        hasta = hasta.AddMonths(1).AddDays(-1)
        ' Because both ends are widened to whole months, this fires only when the Desde month is
        ' later than the Hasta month.
        If desde > hasta Then
            MessageBox.Show("'Fecha Desde' no puede ser mayor que 'Fecha Hasta'", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' With no channel selected, canales stays an empty string and is passed on as is.
        Dim canales As String = ""
        If lstCanales.SelectedItems.Count > 0 Then
            For l As Integer = 0 To lstCanales.SelectedItems.Count - 1
                Dim CanalesSeleccionados As System.Data.DataRowView
                CanalesSeleccionados = lstCanales.SelectedItems(l)
                If canales.Length > 0 Then canales = canales & ","
                ' Each channel is wrapped in single quotes and joined with commas. For example,
                ' two channels A and B give 'A','B', ready for a SQL IN list.
                canales = canales & "'" & CanalesSeleccionados(0).ToString() & "'"
            Next
        End If

        ' The index is passed on unchanged, so the report forms read listaIds according to the
        ' same 0–3 meaning.
        Dim opcionTerritorio As Integer = rgrpTerritorio.SelectedIndex
        Dim listaIds As String = ""
        Select Case opcionTerritorio
            ' Unlike the other levels, an empty national selection is accepted and leaves listaIds
            ' empty.
            Case 0 'España
                For l As Integer = 0 To lstEspaña.SelectedItems.Count - 1
                    Dim ProvSeleccionados As System.Data.DataRowView
                    ProvSeleccionados = lstEspaña.SelectedItems(l)
                    If listaIds.Length > 0 Then listaIds = listaIds & ","
                    listaIds = listaIds & ProvSeleccionados("Id").ToString()
                Next
            Case 1 'provincias
                If lstProvincias.SelectedItems.Count = 0 Then
                    MessageBox.Show("Debe seleccionar al menos una provincia", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                Else
                    For l As Integer = 0 To lstProvincias.SelectedItems.Count - 1
                        Dim ProvSeleccionados As System.Data.DataRowView
                        ProvSeleccionados = lstProvincias.SelectedItems(l)
                        If listaIds.Length > 0 Then listaIds = listaIds & ","
                        ' Province ids are the two-digit strings from CargarProvincias, for
                        ' example "08,28".
                        listaIds = listaIds & ProvSeleccionados("IdProv").ToString()
                    Next
                End If
            Case 2 'zonas
                If lstZonas.SelectedItems.Count = 0 Then
                    MessageBox.Show("Debe seleccionar al menos una zona", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If

                For l As Integer = 0 To lstZonas.SelectedItems.Count - 1
                    Dim ZonaSeleccionada As System.Data.DataRowView
                    ZonaSeleccionada = lstZonas.SelectedItems(l)
                    If listaIds.Length > 0 Then listaIds = listaIds & ","
                    ' Zone ids are joined without quotes, for example "3,7".
                    listaIds = listaIds & ZonaSeleccionada("IDZONA").ToString()
                Next
            Case 3 'concesiones
                If lstConcesiones.SelectedItems.Count = 0 Then
                    MessageBox.Show("Debe seleccionar al menos una concesión", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
                For l As Integer = 0 To lstConcesiones.SelectedItems.Count - 1
                    Dim ConcesionSeleccionada As System.Data.DataRowView
                    ConcesionSeleccionada = lstConcesiones.SelectedItems(l)
                    If listaIds.Length > 0 Then listaIds = listaIds & ","
                    ' Concession ids are joined without quotes, the same way as the zone ids.
                    listaIds = listaIds & ConcesionSeleccionada("IDCONCESION").ToString()
                Next
        End Select

        ' A report type must be chosen. Index 0 opens the grid, 1 the map and 2 both.
        If rgrpTipoInforme.SelectedIndex >= 0 Then
            Select Case rgrpTipoInforme.SelectedIndex
                Case 0 'grid
                    Cursor.Current = Cursors.WaitCursor
                    ' All parameters are set before Show, so the form has them when it loads.
                    With frmGridCoberturas
                        .desde = desde
                        .hasta = hasta
                        .canales = canales
                        .opcionTerritorio = opcionTerritorio
                        .listaIds = listaIds
                        .idRed = idRed
                        .marcaRed = marcaRed
                        .Show()
                        .Focus()
                    End With
                    Cursor.Current = Cursors.Default
                Case 1 'MAPA
                    Cursor.Current = Cursors.WaitCursor
                    With frmMapaCoberturas
                        .desde = desde
                        .hasta = hasta
                        .canales = canales
                        .opcionTerritorio = opcionTerritorio
                        .listaIds = listaIds
                        .idRed = idRed
                        .marcaRed = marcaRed
                        .Show()
                        .Focus()
                    End With
                    Cursor.Current = Cursors.Default
                ' Opens the map first and then the grid, so the grid ends up focused.
                Case 2 'GRID + MAPA
                    Cursor.Current = Cursors.WaitCursor
                    With frmMapaCoberturas
                        .desde = desde
                        .hasta = hasta
                        .canales = canales
                        .opcionTerritorio = opcionTerritorio
                        .listaIds = listaIds
                        .idRed = idRed
                        .marcaRed = marcaRed
                        .Show()
                        .Focus()
                    End With
                    With frmGridCoberturas
                        .desde = desde
                        .hasta = hasta
                        .canales = canales
                        .opcionTerritorio = opcionTerritorio
                        .listaIds = listaIds
                        .idRed = idRed
                        .marcaRed = marcaRed
                        .Show()
                        .Focus()
                    End With
                    Cursor.Current = Cursors.Default
            End Select
        Else
            MessageBox.Show("Debe seleccionar una opción de tipo de informe a generar", "Simmix", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the coverage table for the selected network. It sends a single transaction batch
    ''' that replaces the stored rows, fills names and population, and records the new load time. On
    ''' success, it makes that network current and enables the report button.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles btnCalcularRed.Click
        Dim sSQL As String = ""
        Dim idRedSeleccionada As String = ""
        Dim nombreRedSeleccionada As String = ""
        ' Does nothing when no network is selected.
        If (lstRedes.ItemCount <> 0 And lstRedes.SelectedIndex <> -1) Then
            Dim infoRedselected As System.Data.DataRowView
            infoRedselected = DirectCast(lstRedes.GetItem(lstRedes.SelectedIndex), System.Data.DataRowView)
            idRedSeleccionada = infoRedselected("ID_RED").ToString()
            nombreRedSeleccionada = infoRedselected("nombre").ToString()
            Cursor.Current = Cursors.WaitCursor
            ' With XACT_ABORT ON, a runtime error in any statement rolls back the whole
            ' transaction. The earlier delete is then undone, not left half applied.
            sSQL = "SET XACT_ABORT ON BEGIN TRAN "
            sSQL = sSQL & "declare @marca nvarchar(50) "
            sSQL = sSQL & "declare @idRed int "
            ' The brand comes from marcaRed, set by CalcularRed, while the network comes from the
            ' current list selection.
            sSQL = sSQL & "set @marca = '" & Replace(marcaRed, "'", "''") & "' "
            sSQL = sSQL & "set @idRed = " & idRedSeleccionada & " "
            ' Existing rows for this brand and network are removed first, so the inserts below
            ' rebuild them from scratch.
            sSQL = sSQL & "Delete from dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "where MARCA = @marca and id_red=@idRed "
            ' Each insert joins the network's points of sale to their concession and to the route
            ' table by starting postal code. It stores one row per reachable end postal code.
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            ' Postal codes are compared and stored as five-character zero-padded strings. For
            ' example, 8001 becomes "08001", so numeric and text forms match.
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,5 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5) "
            ' First band: routes with TIEMPO up to 5 get RADIO 5.
            sSQL = sSQL & "AND R.TIEMPO <= 5 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,10 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            ' Each later band covers the next five units. For example, TIEMPO 7 falls in (5,10]
            ' and gets RADIO 10; in general, TIEMPO in (n−5, n] gets RADIO n.
            sSQL = sSQL & "AND R.TIEMPO > 5 and R.TIEMPO <= 10 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,15 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 10 and R.TIEMPO <= 15 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,20 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 15 and R.TIEMPO <= 20 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,25 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 20 and R.TIEMPO <= 25 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,30 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 25 and R.TIEMPO <= 30 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,35 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 30 and R.TIEMPO <= 35 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,40 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 35 and R.TIEMPO <= 40 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,45 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 40 and R.TIEMPO <= 45 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,50 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 45 and R.TIEMPO <= 50 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,55 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 50 and R.TIEMPO <= 55 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,60 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 55 and R.TIEMPO <= 60 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,65 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 60 and R.TIEMPO <= 65 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,70 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            sSQL = sSQL & "AND R.TIEMPO > 65 and R.TIEMPO <= 70 "
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), "
            sSQL = sSQL & "r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,75 "
            sSQL = sSQL & "from puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, concesion_redes_7 con "
            sSQL = sSQL & "where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION "
            sSQL = sSQL & "AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) "
            ' Last band, up to 75. Routes with a larger TIEMPO produce no row.
            sSQL = sSQL & "AND R.TIEMPO > 70 and R.TIEMPO <= 75 "


            ' Adds one row for each postal code in territorio_7 that no insert above reached, with
            ' RADIO 9999. It fills only MARCA, ID_RED and the end coordinates, so IDZONA and
            ' IDCONCESION stay null.
            sSQL = sSQL & "insert into dbo.Cobertura_Marcas_PV (MARCA,ID_RED,CP_END,LAT_END,LONG_END,RADIO) "
            sSQL = sSQL & "select @marca, @idRed, RIGHT('00000' + CONVERT(VARCHAR(5), a.CPOST),5),a.LATITUD,a.LONGITUD,9999 "
            sSQL = sSQL & "from "

            sSQL = sSQL & "(select * "
            sSQL = sSQL & "from administracionOnline.dbo.territorio) a, "

            ' For each postal code, the lowest latitude picks a single point. Joining back on code
            ' and latitude, and grouping, keeps one coordinate row per code.
            sSQL = sSQL & "(select cpost,min(LATITUD) as latitud "
            sSQL = sSQL & "from administracionOnline.dbo.territorio_7 "
            ' The NOT IN reads rows inserted earlier in this same batch. These statements must
            ' therefore run after the band inserts.
            sSQL = sSQL & "where CPOST not in (select distinct CP_END "
            sSQL = sSQL & "from dbo.Cobertura_Marcas_pv "
            sSQL = sSQL & "where MARCA = @marca and ID_RED = @idRed) "
            sSQL = sSQL & "group by cpost) b "

            sSQL = sSQL & "where a.cpost = b.cpost "
            sSQL = sSQL & "and a.LATITUD = b.latitud "
            sSQL = sSQL & "group by a.CPOST,a.LATITUD,a.LONGITUD "
            sSQL = sSQL & "order by a.cpost "

            ' Copies zone names onto rows that have a zone. The 9999 rows have a null IDZONA and
            ' are skipped.
            sSQL = sSQL & "update dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "set ZONA = z.NOMBRE "
            sSQL = sSQL & "from (Select * from zona_redes_7 where ID_RED = @idRed) z "
            sSQL = sSQL & "where  dbo.Cobertura_Marcas_PV.ID_RED=@idred and z.IDZONA = dbo.Cobertura_Marcas_PV.IDZONA "
            sSQL = sSQL & "and dbo.Cobertura_Marcas_PV.IDZONA is not null "

            ' Copies concession names the same way, skipping rows without a concession.
            sSQL = sSQL & "update dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "set CONCESION = z.NOMBRE "
            sSQL = sSQL & "from (Select * from concesion_redes_7 where ID_RED = @idRed) z "
            sSQL = sSQL & "where dbo.Cobertura_Marcas_PV.ID_RED=@idred and  z.IDCONCESION = dbo.Cobertura_Marcas_PV.IDCONCESION "
            sSQL = sSQL & "and dbo.Cobertura_Marcas_PV.IDCONCESION is not null "

            ' POBLACION_END is the total POB of the end postal code, summed over all territorio_7
            ' rows for that code. Rows whose code is not there keep a null value.
            sSQL = sSQL & "update dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "set POBLACION_END = t.poblacion "
            sSQL = sSQL & "from (SELECT CPOST,sum(POB) as poblacion "
            sSQL = sSQL & "FROM administracionOnline.dbo.territorio_7 "
            sSQL = sSQL & "group by CPOST) t "
            sSQL = sSQL & "where dbo.Cobertura_Marcas_PV.ID_RED=@idred and  t.CPOST = dbo.Cobertura_Marcas_PV.CP_END "

            ' Must run before POBLACION_END is set to 0 below. Otherwise, no row would still have
            ' a null population to flag here.
            sSQL = sSQL & "Update dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "set IS_MAPPOINT = 1 "
            sSQL = sSQL & "where dbo.Cobertura_Marcas_PV.ID_RED=@idred and  POBLACION_END is null "

            ' Every row not flagged above gets 0, so IS_MAPPOINT ends with no nulls.
            sSQL = sSQL & "Update dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "set IS_MAPPOINT = 0 "
            sSQL = sSQL & "where dbo.Cobertura_Marcas_PV.ID_RED=@idred and  IS_MAPPOINT is null "
            ' Sets the remaining null populations to 0. These are the same rows flagged with
            ' IS_MAPPOINT 1.
            sSQL = sSQL & "Update dbo.Cobertura_Marcas_PV "
            sSQL = sSQL & "set POBLACION_END = 0 "
            sSQL = sSQL & "where dbo.Cobertura_Marcas_PV.ID_RED=@idred and  POBLACION_END is null "

            ' One timestamp feeds both the stored load record and the button caption, so the two
            ' match.
            Dim fechaCarga As Date = Now
            ' Replaces the load record for this brand and network. CalcularRed and the selection
            ' handler later read it.
            sSQL = sSQL & "Delete from dbo.Carga_Cobertura_Marcas_Pv where MARCA = @marca and id_red=@idred "
            sSQL = sSQL & "Insert into dbo.Carga_Cobertura_Marcas_Pv (MARCA,ID_RED,NOMBRE,FECHA_CARGA) "
            ' The time is sent as yyyyMMdd HH:mm:ss with zero padding. For example, 9:05:07 is
            ' written as "09:05:07" after the eight-digit date, and SQL Server converts that
            ' layout the same way regardless of language settings.
            sSQL = sSQL & "values(@marca,@idRed,'" & Replace(nombreRedSeleccionada, "'", "''") & "', convert(datetime, '" & fechaCarga.Year & fechaCarga.Month.ToString.PadLeft(2, "0") & fechaCarga.Day.ToString.PadLeft(2, "0") & " " & fechaCarga.Hour.ToString.PadLeft(2, "0") & ":" & fechaCarga.Minute.ToString.PadLeft(2, "0") & ":" & fechaCarga.Second.ToString.PadLeft(2, "0") & "')) "

            sSQL = sSQL & " COMMIT TRAN"
            If sSQL.Length > 0 Then
                Try
                    ' The whole batch is sent in one call.
                    WebDs.MyReader(sSQL, False, "CLAVE_WEBDS", "Table", UserInfo.DataBase)
                Catch ex As Exception
                    Cursor.Current = Cursors.Default
                    MessageBox.Show("Error recalculando la red: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End Try
            End If
            ' The caption now shows the new load time with the same dd/MM/yyyy HH:mm layout used
            ' elsewhere.
            btnMostrar.Text = "Mostrar - datos: " & nombreRedSeleccionada & " (" & fechaCarga.Day.ToString.PadLeft(2, "0") & _
                                             "/" & fechaCarga.Month.ToString.PadLeft(2, "0") & _
                                             "/" & fechaCarga.Year & _
                                             " " & fechaCarga.Hour.ToString.PadLeft(2, "0") & _
                                             ":" & fechaCarga.Minute.ToString.PadLeft(2, "0") & ")"
            btnMostrar.Enabled = True
            ' The recalculated network becomes current for zone and concession lists and for the
            ' reports.
            idRed = idRedSeleccionada
            Cursor.Current = Cursors.Default
            MessageBox.Show("Recarga finalizada")
        End If
    End Sub
End Class
