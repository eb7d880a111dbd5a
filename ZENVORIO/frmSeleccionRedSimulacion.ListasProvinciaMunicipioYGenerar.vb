Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports PELRAVEL.Layers.BLL

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Reloads the municipality list for the provinces now in VarTerritorio. It does nothing when
    ''' no item is selected or while cargando is set. The CP list is emptied as well, because its
    ''' entries came from the previous municipality choice. Errors from building or running the
    ''' query are shown in a message box, and the default cursor is restored afterwards.
    ''' </summary>
    Private Sub Dev_LstProvincia_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstProvincia.MouseUp
        If sender.SelectedIndex <> -1 Then
            Application.DoEvents()
            sender.Refresh()
            If cargando Then
                Exit Sub
            End If
            Try
                Cursor.Current = Cursors.WaitCursor


                ' Runs before the query is built; the query text reads
                ' VarTerritorio.Var_Provincia, Var_Zona and Var_Concesion, which must already hold
                ' comma-separated lists usable inside IN (...).
                Call ComprobarSelectores()

                ' The filter box is enabled and cleared once a province is chosen;
                ' GrpProvincia_Click disables it again.
                Dev_txtFiltro.Text = ""
                Dev_txtFiltro.Enabled = True

                Dim _select As String

                ' id_red is compared with the text "0". The first two branches build the same
                ' query: municipalities of the selected provinces that this user, product and
                ' database may see, with tipo other than 'B'. Only when zones are set does the
                ' third branch keep municipalities that appear in red_redes_7 for this network and
                ' those zones, plus concessions if any are set.
                If id_red = "0" Then
                    _select = "select nmuni from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in(" & VarTerritorio.Var_Provincia & ")  and tipo <> 'B' " & _
                                " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'"
                    ' The clause follows the closing quote with no space, giving '...'group by,
                    ' which SQL Server still parses. Keep that in mind when editing the preceding
                    ' text.
                    _select = _select & "group by nmuni order by nmuni"
                ElseIf VarTerritorio.Var_Zona = "" Then
                    _select = "select nmuni from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in(" & VarTerritorio.Var_Provincia & ")  and tipo <> 'B' " & _
                                " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'"
                    _select = _select & "group by nmuni order by nmuni"
                Else
                    _select = "select t.nmuni from red_redes_7 red,(select nmuni from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p where t.idprov=p.idprov and t.idprov in(" & VarTerritorio.Var_Provincia & ")  and tipo <> 'B' " & _
                                " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "' group by nmuni ) t where red.NMUNI=t.nmuni and red.ID_RED=" & id_red & " and red.IDZONA in (" & VarTerritorio.Var_Zona & ") "
                    If VarTerritorio.Var_Concesion <> "" Then _select = _select & " and red.IDCONCESION in (" & VarTerritorio.Var_Concesion & ") "
                    _select = _select & " group by t.nmuni order by t.nmuni"
                End If

                Dim Data As New DataSet
                ' Rows are read from the result table named "Table", the name passed as the fourth
                ' argument.
                Data = PELRAVEL_Base.WebDs.MyReader(_select, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)

                ' BeginUpdate and EndUpdate group the clear and all additions into a single
                ' repaint of the list.
                Dev_LstMunicipio.BeginUpdate()
                Dev_LstMunicipio.Items.Clear()
                Dev_LstCP.Items.Clear()
                If Data.Tables("Table").Rows.Count > 0 Then
                    For i = 0 To Data.Tables("Table").Rows.Count - 1
                        Dev_LstMunicipio.Items.Add(Data.Tables("Table").Rows(i).Item(0).ToString)
                    Next i
                End If
                Dev_LstMunicipio.EndUpdate()
                ' Clears any selection on the freshly loaded municipalities, so none is selected
                ' until the user picks one.
                Call DesmarcarLista(Dev_LstMunicipio)
            Catch ex As Exception
                XtraMessageBox.Show("Error rellenando combos: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
            Cursor.Current = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Clears the province selection and empties the dependent lists and filter, then rebuilds the
    ''' postal-code subqueries under a wait form. When rgOperacion is at index 1, the market values
    ''' are also reloaded, and the wait form shows a description while that happens.
    ''' </summary>
    Private Sub GrpProvincia_Click(sender As System.Object, e As System.EventArgs) Handles GrpProvincia.Click
        DeseleccionarCombo(Dev_LstProvincia)
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
        If Me.rgOperacion.SelectedIndex = 1 Then
            SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If

        CalculaCPs()
        If Me.rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If
        SplashScreenManager.CloseForm()
    End Sub

    ''' <summary>
    ''' The same reset one level down: municipalities are deselected and the CP list emptied, while
    ''' the province choice and filter text stay as they are.
    ''' </summary>
    Private Sub GrpMunicipio_Click(sender As System.Object, e As System.EventArgs) Handles GrpMunicipio.Click
        DeseleccionarCombo(Dev_LstMunicipio)
        Dev_LstCP.Items.Clear()
        SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
        If Me.rgOperacion.SelectedIndex = 1 Then
            SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If
        CalculaCPs()
        If Me.rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If
        SplashScreenManager.CloseForm()
    End Sub

    ''' <summary>
    ''' Keyboard selection reuses the mouse handler. Passing Nothing as the event args works because
    ''' that handler never reads e.
    ''' </summary>
    Private Sub Dev_LstMunicipio_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstMunicipio.KeyUp
        Dev_LstMunicipio_MouseUp(Dev_LstMunicipio, Nothing)
    End Sub

    Private Sub Dev_LstMunicipio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstMunicipio.MouseUp
        If sender.SelectedIndex <> -1 Then
            Application.DoEvents()
            sender.Refresh()
            If cargando Then
                Exit Sub
            End If
            Try
                Cursor.Current = Cursors.WaitCursor

                Call ComprobarSelectores()
                ' cp_terr is zero-padded to five characters, so 8001 becomes '08001' and 28001
                ' stays as it is. Rows are limited to the selected provinces and municipalities
                ' that this user, product and database may see. Var_Municipio must already be a
                ' quoted, comma-separated list.
                Dim _select As String = "select RIGHT('00000'+cast(cp_terr AS varchar),5) as CPOST from administracionOnline.dbo.territorio_7 t, administracionOnline.dbo.usrProvinciasOnline p " & _
                    " where t.idprov=p.idprov and p.idprov in(" & VarTerritorio.Var_Provincia & ")  and nmuni in(" & VarTerritorio.Var_Municipio & ") " & _
                                " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'"
                _select = _select & "group by cp_terr order by cp_terr"


                Dim Data As New DataSet
                Data = PELRAVEL_Base.WebDs.MyReader(_select, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)
                Dev_LstCP.BeginUpdate()
                Dev_LstCP.Items.Clear()
                If Data.Tables("Table").Rows.Count > 0 Then

                    For i = 0 To Data.Tables("Table").Rows.Count - 1
                        Dev_LstCP.Items.Add(Data.Tables("Table").Rows(i).Item(0).ToString)
                    Next i
                End If
                Dev_LstCP.EndUpdate()
                Call DesmarcarLista(Dev_LstCP)

            Catch ex As Exception
                XtraMessageBox.Show("Error rellenando combos: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
            Cursor.Current = Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Only deselects every postal code; no subquery or market value is recalculated here.
    ''' </summary>
    Private Sub GrpCP_Click(sender As System.Object, e As System.EventArgs) Handles GrpCP.Click
        Application.DoEvents()
        sender.Refresh()
        DeseleccionarCombo(Dev_LstCP)
    End Sub


    ''' <summary>
    ''' Unselects each index in turn; an empty list leaves the loop without doing anything.
    ''' </summary>
    Private Sub DesmarcarLista(lst As DevExpress.XtraEditors.ListBoxControl)
        Dim indice As Integer
        For indice = 0 To lst.ItemCount - 1
            lst.SetSelected(indice, False)
        Next indice
    End Sub

    ''' <summary>
    ''' Checks run in this order: the postal-code subquery is rebuilt first because Verificarventas
    ''' splices sqlCpost, then sales existence, date order, the closed-month limit and the database
    ''' update flag are checked. Any failed check shows a message and stops before any calculation.
    ''' </summary>
    Private Sub NavGenerar_ElementClick(sender As Object, e As System.EventArgs) Handles NavGenerar.ElementClick

        ComprobarSelectores()
        CalculaCPs()

        If Not Verificarventas() Then
            XtraMessageBox.Show("No existen ventas en la zona geográfica seleccionada.", "Desarrollo de Red", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If dateFrom.Time > dateTo.Time Then
            XtraMessageBox.Show("Fecha desde no puede ser mayor que la fecha hasta.", "Desarrollo de Red", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else

            'comparativas solo hasta el último mes cerrado
            If dateTo.Time > UltimoDiaDelMes(DateAdd("m", -1, Now())) Then
                ' Reached when dateTo is after the last day of the previous calendar month, for
                ' example any day of the current month.
                XtraMessageBox.Show("Fecha hasta no puede ser mayor que el último mes cerrado.", "Desarrollo de Red", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Both bounds are widened to whole months and formatted with the invariant culture as
            ' quoted yyyyMMdd literals ready for SQL. A range from the 15th of one month to the
            ' 3rd of a later month becomes the first day of the first month to the last day of the
            ' second. Only calcularMSNS and calcularCobertura receive these values; the other
            ' steps get strDesdeVentas and strHastaVentas.
            strHastaCalculos = "'" & UltimoDiaDelMes(dateTo.Time).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'"
            strDesdeCalculos = "'" & PrimerDiaDelMes(dateFrom.Time).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'"

            ' Reset before every run; only the simulation branches assign it a new value.
            variacionVentasMarca = 0

            ' Stops while the database reports that an update is in progress, before the wait
            ' cursor or any wait form is shown.
            If AdministracionOnLine.EstadoBDManager.Instance.estaActualizandoProducto4wm_2012API Then
                XtraMessageBox.Show("La base de datos se está actualizando, por favor espere.", "Desarrollo de Red", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' metodoSwitch picks between the two calculation families. Both read the date strings
            ' and sqlCpost prepared above.
            If Me.metodoSwitch.IsOn Then 'Calculos base de datos
                calculosCuotas()
            Else 'Calculos geotipos
                calculosGeotipos()
            End If


        End If

    End Sub


    ''' <summary>
    ''' rgOperacion index 0 runs the analysis, 2 the comparison and 1 the simulation; any other
    ''' index does nothing. Each branch shows a wait form with progress text, runs its SQL steps one
    ''' after another, and closes the wait form before opening the result dialog modally. The dialog
    ''' therefore opens only after those steps have filled their tables.
    ''' </summary>
    Private Sub calculosCuotas()
        If Me.rgOperacion.SelectedIndex = 0 Then 'ANALISIS DE LA RED
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 0%")
            calcularMSNS(strDesdeCalculos, strHastaCalculos, sqlCpost, id_red)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 33%")
            calcularCobertura(strDesdeCalculos, strHastaCalculos, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 66%")
            calcularEficienciaPVCuotas(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm()
            frmAnalisisRedCuota.ShowDialog()
            frmAnalisisRedCuota.Dispose()
            frmAnalisisRedCuota.Close()
        ElseIf Me.rgOperacion.SelectedIndex = 2 Then 'COMPARATIVA DE RED
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando comparativa... 0%")
            calcularCoberturaComparativa(strDesdeVentas, strHastaVentas, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando comparativa... 33%")
            calcularEficienciaPVSimulacionCuotas(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando comparativa... 66%")
            calcularMSNSComparativa(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm()
            frmAnalisisRedComparativa.ShowDialog()
            frmAnalisisRedComparativa.Dispose()
            frmAnalisisRedComparativa.Close()
        ElseIf Me.rgOperacion.SelectedIndex = 1 Then 'SIMULACION DE LA RED
            ' Ratio of the entered market sales to the current value shown in the label: 1100
            ' against 1000 gives 1.1. This line is outside the Try, so text that CDbl cannot
            ' convert throws from this method. A current value of 0 gives Infinity or NaN from
            ' Double division.
            variacionVentasMarca = CDbl(txtVentasMercado.EditValue) / CDbl(labelVentasMercadoActual.Text) 'calculamos la variacion en las ventas de marca y porcentaje
            Dim distancia As Integer
            Try
                ' Text that converts to a number is accepted, so "15" gives 15. Text such as "abc"
                ' shows the message and returns before the wait form opens.
                distancia = CInt(txtDistancia.Text)
            Catch ex As Exception
                XtraMessageBox.Show("Distancia no válida.", "Desarrollo de Red", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 0%")
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 25%")
            calcularCoberturaComparativa(strDesdeVentas, strHastaVentas, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 50%")
            calcularEficienciaPVSimulacionCuotas(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 75%")
            ' The distance step runs last, after coverage and efficiency have filled their tables,
            ' and it receives the validated distance.
            calculaPV_Simulacion(sqlCpost, distancia)
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm()
            frmAnalisisRedSimulacionCuota.ShowDialog()
            frmAnalisisRedSimulacionCuota.Dispose()
            frmAnalisisRedSimulacionCuota.Close()
        End If
    End Sub


    ''' <summary>
    ''' Uses the same three modes and dialog handling as calculosCuotas. The analysis and simulation
    ''' branches start with calcularTasasTerrAnalisis or calcularTasasTerrSimulacion, and the
    ''' efficiency step is the geotype variant, whose one batch writes both 'Base' and 'Simulacion'
    ''' rows.
    ''' </summary>
    Private Sub calculosGeotipos()
        If Me.rgOperacion.SelectedIndex = 0 Then 'ANALISIS DE LA RED
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 0%")
            calcularTasasTerrAnalisis(strDesdeVentas, strHastaVentas, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 25%")
            calcularMSNS(strDesdeCalculos, strHastaCalculos, sqlCpost, id_red)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 50%")
            calcularCobertura(strDesdeCalculos, strHastaCalculos, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Analizando la red... 75%")
            calcularEficienciaPVGeotipos(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm()
            frmAnalisisRed.ShowDialog()
            frmAnalisisRed.Dispose()
            frmAnalisisRed.Close()
        ElseIf Me.rgOperacion.SelectedIndex = 2 Then 'COMPARATIVA DE RED
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando comparativa... 0%")
            calcularCoberturaComparativa(strDesdeVentas, strHastaVentas, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando comparativa... 33%")
            calcularEficienciaPVSimulacionGeotipos(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando comparativa... 66%")
            calcularMSNSComparativa(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm()
            frmAnalisisRedComparativa.ShowDialog()
            frmAnalisisRedComparativa.Dispose()
            frmAnalisisRedComparativa.Close()
        ElseIf Me.rgOperacion.SelectedIndex = 1 Then 'SIMULACION DE LA RED
            variacionVentasMarca = CDbl(txtVentasMercado.EditValue) / CDbl(labelVentasMercadoActual.Text) 'calculamos la variacion en las ventas de marca y porcentaje
            Dim distancia As Integer
            Try
                distancia = CInt(txtDistancia.Text)
            Catch ex As Exception
                XtraMessageBox.Show("Distancia no válida.", "Desarrollo de Red", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try
            SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True, False)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 0%")
            calcularTasasTerrSimulacion(strDesdeVentas, strHastaVentas, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 25%")
            calcularCoberturaComparativa(strDesdeVentas, strHastaVentas, sqlCpost)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 50%")
            calcularEficienciaPVSimulacionGeotipos(strDesdeVentas, strHastaVentas, sqlCpost, id_red)
            SplashScreenManager.Default.SetWaitFormDescription("Realizando simulación... 75%")
            calculaPV_Simulacion(sqlCpost, distancia)
            Cursor.Current = Cursors.Default
            SplashScreenManager.CloseForm()
            frmAnalisisRedSimulacion.ShowDialog()
            frmAnalisisRedSimulacion.Dispose()
            frmAnalisisRedSimulacion.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds two subquery texts for network id_red on red_redes_7, one for distinct postal codes
    ''' and one for distinct provinces. Both are filtered by IDPROV in VarTerritorio.Var_Provincia,
    ''' so that value must be a valid comma-separated list when the subqueries are used.
    ''' </summary>
    Public Sub CalculaCPsRegionesDefectoMarca()

        Dim values1 As String = ""

        ' The text stays an unterminated subquery, and values1 is appended directly. It is meant
        ' to be spliced later inside IN (...).
        sqlCpostRegionesDefectoMarca = "select distinct CPOST from [" & UserInfo.DataBase & "].dbo.red_redes_7 where ID_RED=" & id_red & " "

        Dim stringProvincias As String = ""

        Dim selProvRegDefectoMarca As String = "SELECT distinct RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA" & _
                                             " FROM idr_idp_redes_7 idr_idp" & _
                                             " INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA" & _
                                             " ON idr_idp.IDPROV = provincia.IDPROV" & _
                                             "  WHERE idr_idp.IDREGION in(" & regionesIDDefectoMarca & ") " & _
                                             " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "'" & _
                                             " and idr_idp.ID_RED=" & id_red & _
                                             "  ORDER BY provincia.PROVINCIA;"

        Dim Data As New DataSet
        Data = PELRAVEL_Base.WebDs.MyReader(selProvRegDefectoMarca, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase)

        If Data.Tables("Table").Rows.Count > 0 Then
            For i = 0 To Data.Tables("Table").Rows.Count - 1
                stringProvincias &= Data.Tables("Table").Rows(i).Item(0).ToString & ","
            Next
        End If
        If stringProvincias <> "" Then stringProvincias = stringProvincias.Substring(0, stringProvincias.Length - 1)

        values1 = values1 & " AND IDPROV in (" & VarTerritorio.Var_Provincia & ")" 'Las provincias se seleccionan en el apartado de Provincias
        sqlCpostRegionesDefectoMarca &= values1

        sqlIdprovRegionesDefectoMarca = "select distinct IDPROV from [" & UserInfo.DataBase & "].dbo.red_redes_7 where ID_RED=" & id_red & " "
        sqlIdprovRegionesDefectoMarca &= values1
    End Sub


    ''' <summary>
    ''' Rebuilds sqlCpost and sqlIdprov from the current territory selection. Each non-empty
    ''' VarTerritorio value adds one AND ... IN (...) filter to values1, which is shared by both
    ''' subqueries. With no zone, concession, municipality or CP set, only the network and province
    ''' filters remain.
    ''' </summary>
    Public Sub CalculaCPs()

        Dim values1 As String = ""

        sqlCpost = "select distinct CPOST from [" & UserInfo.DataBase & "].dbo.red_redes_7 where ID_RED=" & id_red & " "

        'Los codigos postales
        If VarTerritorio.Var_Zona <> "" Then
            values1 = values1 & " AND IDZONA in (" & VarTerritorio.Var_Zona & ")"
        End If
        If VarTerritorio.Var_Concesion <> "" Then
            values1 = values1 & " AND IDCONCESION in (" & VarTerritorio.Var_Concesion & ")"
        End If
        ' With no province selected, the code of every listed province is appended to the existing
        ' Var_Provincia, taken as the item text before " | ". For example, "12 | NAME" contributes
        ' 12; InStr is 1-based, hence the -1. An item without " | " makes InStr return 0, and
        ' Substring then throws.
        If Dev_LstProvincia.SelectedItems.Count = 0 Then
            For i = 0 To Dev_LstProvincia.Items.Count - 1
                VarTerritorio.Var_Provincia &= Dev_LstProvincia.Items(i).ToString.Substring(0, InStr(Dev_LstProvincia.Items(i).ToString, " | ") - 1) & ","
            Next
            ' Drops the trailing comma, so "12,15," becomes "12,15".
            If VarTerritorio.Var_Provincia <> "" Then VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia.Remove(VarTerritorio.Var_Provincia.Length - 1, 1).Trim
        End If
        ' Appends the province filter to values1 whenever Var_Province holds text, whether from
        ' the user's selection or from the full list above.
        If VarTerritorio.Var_Provincia <> "" Then values1 = values1 & " AND IDPROV in (" & VarTerritorio.Var_Provincia & ")" 'Las provincias se seleccionan en el apartado de Provincias
        If VarTerritorio.Var_Municipio <> "" Then values1 = values1 & " AND NMUNI in (" & VarTerritorio.Var_Municipio & ")"
        If VarTerritorio.Var_Cp <> "" Then values1 = values1 & " AND CPOST in (" & VarTerritorio.Var_Cp & ")"
        sqlCpost &= values1

        sqlIdprov = "select distinct IDPROV from [" & UserInfo.DataBase & "].dbo.red_redes_7 where ID_RED=" & id_red & " "
        sqlIdprov &= values1
    End Sub

    ''' <summary>
    ''' Counts rows in Asignacion_Ventas whose CP_VENTA is in the sqlCpost subquery, whose mmes is
    ''' above 0, and whose FECHA_VENTA lies inclusively between strDesdeVentas and strHastaVentas.
    ''' It returns True when the count is above zero. It relies on CalculaCPs having set sqlCpost
    ''' and on both date strings already being SQL literals.
    ''' </summary>
    Private Function Verificarventas()
        Dim query As String = ""
        query = query & "SELECT Count(*) AS ventas FROM " & UserInfo.bbddVentas & ".dbo.Asignacion_Ventas v where CP_VENTA IN "
        query = query & " (" & sqlCpost & ") AND mmes>0 "
        query = query & " AND FECHA_VENTA between " & strDesdeVentas & " AND " & strHastaVentas & " "
        ' Only the first cell of the first row is read; COUNT(*) always returns exactly one row,
        ' even when nothing matches.
        If PELRAVEL_Base.WebDs.MyReader(query, True, "WEBDS_PASSWORD", "Table", UserInfo.DataBase).Tables("Table").Rows(0).Item(0) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
