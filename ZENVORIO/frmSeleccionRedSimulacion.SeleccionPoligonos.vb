' Keeps a chain of selection lists in step: regions, zones, concessions, points of sale,
' provinces, municipalities and postal codes. When the user changes a higher level, the handler
' clears every list below it and shows a wait form. It then calls ComprobarSelectores to rebuild
' the shared VarTerritorio strings and strFiltro from the current selections. Next it refills the
' dependent lists, whose SQL is built from those strings, and finally recalculates postal codes
' and, when operation index 1 is chosen, market values. Every list item has the form "code |
' name", and both the readers and the fillers depend on that format.
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

#Region "SELECCIÓN DE POLÍGONOS (DESBLOQUEO DE SELECTORES)"
    ''' <summary>
    ''' Rebuilds every VarTerritorio selection string and strFiltro from scratch, so the fill
    ''' routines that read those strings must run after it. A level is read only when its list has
    ''' selected items and its group box is enabled; the points-of-sale list ignores its group's
    ''' state.
    ''' </summary>
    Public Sub ComprobarSelectores()
        ' Resetting first means a level with no selection is left as an empty string, which the
        ' fill routines read as "no restriction at this level".
        VarTerritorio.Var_Region = ""
        VarTerritorio.Var_Zona = ""
        VarTerritorio.Var_Concesion = ""
        VarTerritorio.Var_PtosVenta = ""
        VarTerritorio.Var_Provincia = ""
        VarTerritorio.Var_Municipio = ""
        VarTerritorio.Var_Cp = ""
        VarTerritorio.Var_Region_Consulta = ""
        VarTerritorio.Var_Zona_Consulta = ""
        VarTerritorio.Var_Concesion_Consulta = ""
        VarTerritorio.Var_PtosVenta_Consulta = ""
        VarTerritorio.Var_Provincia_Consulta = ""
        strFiltro = ""

        Dim x As Integer

        If Dev_LstRegiones.SelectedItems.Count > 0 And GrpRegiones.Enabled = True Then
            For x = 0 To Dev_LstRegiones.SelectedItems.Count - 1
                ' The code is the text before the first " | ". InStr is 1-based, so for "07 |
                ' Norte" it returns 3 and Substring(0, 2) gives "07". Every item must contain " |
                ' ", because otherwise InStr returns 0 and Substring is asked for length -1 and
                ' throws.
                VarTerritorio.Var_Region = VarTerritorio.Var_Region & Dev_LstRegiones.SelectedItems(x).ToString.Substring(0, InStr(Dev_LstRegiones.SelectedItems(x).ToString, " | ") - 1) & ","
                ' The _Consulta variant keeps the whole item text in quotes, e.g. "'07 | Norte',"
                ' so that strFiltro can show readable labels.
                VarTerritorio.Var_Region_Consulta = VarTerritorio.Var_Region_Consulta & "'" & Dev_LstRegiones.SelectedItems(x).ToString & "',"
            Next
            ' Drops the trailing comma, so "07,09," becomes "07,09". The string can't be empty
            ' here, because the Count > 0 guard means the loop added at least one entry.
            VarTerritorio.Var_Region = VarTerritorio.Var_Region.Remove(VarTerritorio.Var_Region.Length - 1, 1).Trim
            VarTerritorio.Var_Region_Consulta = VarTerritorio.Var_Region_Consulta.Remove(VarTerritorio.Var_Region_Consulta.Length - 1, 1).Trim
            ' strFiltro grows one segment per level that has a selection, e.g. "Reg:'07 |
            ' Norte'.Zona:'12 | Sur'."
            strFiltro &= "Reg:" & VarTerritorio.Var_Region_Consulta & "."
        End If

        If Dev_LstZonas.SelectedItems.Count > 0 And GrpZonas.Enabled = True Then
            For x = 0 To Dev_LstZonas.SelectedItems.Count - 1
                VarTerritorio.Var_Zona = VarTerritorio.Var_Zona & Dev_LstZonas.SelectedItems(x).ToString.Substring(0, InStr(Dev_LstZonas.SelectedItems(x).ToString, " | ") - 1) & ","
                VarTerritorio.Var_Zona_Consulta = VarTerritorio.Var_Zona_Consulta & "'" & Dev_LstZonas.SelectedItems(x).ToString & "',"
            Next
            VarTerritorio.Var_Zona = VarTerritorio.Var_Zona.Remove(VarTerritorio.Var_Zona.Length - 1, 1).Trim
            VarTerritorio.Var_Zona_Consulta = VarTerritorio.Var_Zona_Consulta.Remove(VarTerritorio.Var_Zona_Consulta.Length - 1, 1).Trim
            strFiltro &= "Zona:" & VarTerritorio.Var_Zona_Consulta & "."
        End If

        If Dev_LstConcesiones.SelectedItems.Count > 0 And GrpConcesiones.Enabled = True Then
            For x = 0 To Dev_LstConcesiones.SelectedItems.Count - 1
                VarTerritorio.Var_Concesion = VarTerritorio.Var_Concesion & Dev_LstConcesiones.SelectedItems(x).ToString.Substring(0, InStr(Dev_LstConcesiones.SelectedItems(x).ToString, " | ") - 1) & ","
                VarTerritorio.Var_Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta & "'" & Dev_LstConcesiones.SelectedItems(x).ToString & "',"
            Next
            VarTerritorio.Var_Concesion = VarTerritorio.Var_Concesion.Remove(VarTerritorio.Var_Concesion.Length - 1, 1).Trim
            VarTerritorio.Var_Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta.Remove(VarTerritorio.Var_Concesion_Consulta.Length - 1, 1).Trim
            strFiltro &= "Concesión:" & VarTerritorio.Var_Concesion_Consulta & "."
        End If

        ' Unlike the other levels, points of sale are read whenever something is selected, whether
        ' or not their group is enabled.
        If Dev_LstPtosVenta.SelectedItems.Count > 0 Then
            For x = 0 To Dev_LstPtosVenta.SelectedItems.Count - 1
                VarTerritorio.Var_PtosVenta = VarTerritorio.Var_PtosVenta & Dev_LstPtosVenta.SelectedItems(x).ToString.Substring(0, InStr(Dev_LstPtosVenta.SelectedItems(x).ToString, " | ") - 1) & ","
                VarTerritorio.Var_PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta & "'" & Dev_LstPtosVenta.SelectedItems(x).ToString & "',"
            Next
            VarTerritorio.Var_PtosVenta = VarTerritorio.Var_PtosVenta.Remove(VarTerritorio.Var_PtosVenta.Length - 1, 1).Trim
            VarTerritorio.Var_PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta.Remove(VarTerritorio.Var_PtosVenta_Consulta.Length - 1, 1).Trim
            strFiltro &= "Pto.Venta:" & VarTerritorio.Var_PtosVenta_Consulta & "."
        End If

        If Dev_LstProvincia.SelectedItems.Count > 0 And GrpProvincia.Enabled = True Then
            For x = 0 To Dev_LstProvincia.SelectedItems.Count - 1
                VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia & Dev_LstProvincia.SelectedItems(x).ToString.Substring(0, InStr(Dev_LstProvincia.SelectedItems(x).ToString, " | ") - 1) & ","
                VarTerritorio.Var_Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta & "'" & Dev_LstProvincia.SelectedItems(x).ToString & "',"
            Next
            VarTerritorio.Var_Provincia = VarTerritorio.Var_Provincia.Remove(VarTerritorio.Var_Provincia.Length - 1, 1).Trim
            VarTerritorio.Var_Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta.Remove(VarTerritorio.Var_Provincia_Consulta.Length - 1, 1).Trim
            strFiltro &= "Provincia:" & VarTerritorio.Var_Provincia_Consulta & "."
        End If

        If Dev_LstMunicipio.SelectedItems.Count > 0 And GrpMunicipio.Enabled = True Then
            For x = 0 To Dev_LstMunicipio.SelectedItems.Count - 1
                ' Municipalities are stored as quoted names, not codes, with each embedded single
                ' quote doubled for use inside an SQL IN list, e.g. A'B becomes 'A''B'. There is
                ' no _Consulta variant, and strFiltro shows this same string.
                VarTerritorio.Var_Municipio = VarTerritorio.Var_Municipio & "'" & Replace(Dev_LstMunicipio.SelectedItems(x).ToString.Trim, "'", "''") & "',"
            Next
            VarTerritorio.Var_Municipio = VarTerritorio.Var_Municipio.Remove(VarTerritorio.Var_Municipio.Length - 1, 1)
            strFiltro &= "Municipios:" & VarTerritorio.Var_Municipio & "."
        End If

        If Dev_LstCP.SelectedItems.Count > 0 And GrpCP.Enabled = True Then
            For x = 0 To Dev_LstCP.SelectedItems.Count - 1
                ' Postal codes are taken as the whole trimmed item text in quotes, with no " | "
                ' split. Only the trailing comma is removed afterwards.
                VarTerritorio.Var_Cp = VarTerritorio.Var_Cp & "'" & Dev_LstCP.SelectedItems(x).ToString.Trim & "',"
            Next
            VarTerritorio.Var_Cp = VarTerritorio.Var_Cp.Remove(VarTerritorio.Var_Cp.Length - 1, 1)
            strFiltro &= "Cps:" & VarTerritorio.Var_Cp & "."
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Repopulates the province list using the first branch that matches. id_red "0" lists the
    ''' user's own provinces. Otherwise a selected zone (with or without a concession) joins the
    ''' network tables. Otherwise a region value of Str(0) lists default or user provinces, and any
    ''' other selected region filters by region. With no applicable selection the procedure returns,
    ''' leaving the list empty.
    ''' </summary>
    Private Sub RellenarProvincias()
        Dim strSQL = ""

        Dim ds As DataSet

        Dev_LstProvincia.Items.Clear()

        ' id_red "0" takes priority over any territorial selection, so the zone and region strings
        ' are ignored in this case.
        If id_red = "0" Then
            ' RIGHT('00'+cast(...),2) left-pads the province id to two digits: 7 becomes '007',
            ' which becomes '07'. This matches the code width that ComprobarSelectores later cuts
            ' out before " | ".
            strSQL = "Select DISTINCT RIGHT('00'+cast(IDPROV AS varchar),2), PROVINCIA "
            strSQL = strSQL & "from administracionOnline.dbo.usrProvinciasOnline "
            strSQL = strSQL & "where IdUser = '" & TextoSql(UserInfo.IdUser) & "' "
            strSQL = strSQL & "and Product = '" & UserInfo.Product & "' "
            strSQL = strSQL & "and BbDd = '" & UserInfo.DataBase & "' "

        ElseIf VarTerritorio.Var_Zona <> "" Then
            If VarTerritorio.Var_Concesion <> "" Then
                strSQL = "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp" &
                    " INNER JOIN " &
                    " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA" &
                    " ON idr_idp.IDPROV = provincia.IDPROV " &
                    " INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV" &
                    " WHERE " & If(VarTerritorio.Var_Region <> "", "idr_idp.IDREGION In (" & VarTerritorio.Var_Region & ") ", "1=1 ") &
                    " AND red.IDZONA In (" & VarTerritorio.Var_Zona & ") AND red.IDCONCESION In(" & VarTerritorio.Var_Concesion & ") " &
                    " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and " &
                    " Product='" & UserInfo.Product & "' and " &
                    " BbDd='" & UserInfo.DataBase & "' and idr_idp.ID_RED=" & id_red &
                    " " & " and idr_idp.ID_RED=red.ID_RED " &
                    " ORDER BY provincia.PROVINCIA"
            Else
                strSQL = "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp" &
                        " INNER JOIN " &
                        " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA" &
                        " ON idr_idp.IDPROV = provincia.IDPROV " &
                        " INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV " &
                        " WHERE " & If(VarTerritorio.Var_Region <> "", "idr_idp.IDREGION In (" & VarTerritorio.Var_Region & ") AND ", "") & "red.IDZONA In (" & VarTerritorio.Var_Zona & ") " &
                        " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and " &
                        " Product='" & UserInfo.Product & "' and " &
                        " BbDd='" & UserInfo.DataBase & "' and idr_idp.ID_RED=" & id_red &
                        " " & " and idr_idp.ID_RED=red.ID_RED " &
                        " ORDER BY provincia.PROVINCIA"
            End If
        ElseIf VarTerritorio.Var_Region = Str(0) Then
            ' desgloseProvincial values 1 or 3 read the default province table with no user
            ' filter; any other value reads only the rows stored for this user, product and
            ' database.
            If UserInfo.desgloseProvincial = 1 Or UserInfo.desgloseProvincial = 3 Then
                strSQL = "Select RIGHT('00'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.provinciasDefaultOnline " &
                        " order by provincia"
            Else
                strSQL = "Select RIGHT('00'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.usrProvinciasOnline " &
                        " where iduser='" & TextoSql(UserInfo.IdUser) & "' and " &
                        " Product='" & UserInfo.Product & "' and " &
                        " BbDd='" & UserInfo.DataBase & "'" &
                        " order by provincia"
            End If

        ElseIf VarTerritorio.Var_Region <> "" Then
            strSQL = "SELECT distinct RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp" &
                       " INNER JOIN " &
                       " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA" &
                       " ON idr_idp.IDPROV = provincia.IDPROV " &
                       " WHERE idr_idp.IDREGION in(" & VarTerritorio.Var_Region & ") " &
                       " and IdUser='" & TextoSql(UserInfo.IdUser) & "' and " &
                       " Product='" & UserInfo.Product & "' and " &
                       " BbDd='" & UserInfo.DataBase & "' and idr_idp.ID_RED=" & id_red & " " &
                       " ORDER BY provincia.PROVINCIA;"
        Else
            ' No usable selection: the list stays empty because it was cleared at the start.
            Exit Sub
        End If

        ds = New DataSet
        ' The result is expected to hold a table named "Table". Each row's first two columns
        ' become a "code | name" item, which ComprobarSelectores later splits again.
        ds = WebDs.MyReader(strSQL, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For x = 0 To ds.Tables("Table").Rows.Count - 1
                Dev_LstProvincia.Items.Add(ds.Tables("Table").Rows(x).Item(0).ToString & " | " & ds.Tables("Table").Rows(x).Item(1).ToString)
            Next
        End If

        ' Explicitly deselects every refilled item so that no province is carried into the next
        ' ComprobarSelectores call.
        For a = 0 To Dev_LstProvincia.ItemCount - 1
            Dev_LstProvincia.SetSelected(a, False)
        Next

    End Sub


    ''' <summary>
    ''' Keyboard changes reuse the mouse handler, passing Nothing as the event arguments, so that
    ''' handler must not read e.
    ''' </summary>
    Private Sub Dev_LstRegiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstRegiones.KeyUp
        Call Dev_LstRegiones_MouseUp(Dev_LstRegiones, Nothing)
    End Sub

    ''' <summary>
    ''' A region change clears every lower list and the filter box, then rebuilds the selection
    ''' strings before refilling provinces and zones and recomputing postal codes.
    ''' </summary>
    Private Sub Dev_LstRegiones_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstRegiones.MouseUp

        ' DoEvents and Refresh let the list commit and paint the new selection before
        ' SelectedItems is read.
        Application.DoEvents()
        sender.Refresh()

        Dev_LstZonas.Items.Clear()

        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()


        ' The wait form opened here is closed by CloseForm at the end of the handler. Its
        ' description changes only when operation index 1 is selected, and market values are
        ' reloaded only in that mode.
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True)
        If rgOperacion.SelectedIndex = 1 Then
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If
        ComprobarSelectores()
        RellenarProvincias()
        RellenarZonas()
        CalculaCPs()

        If rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    ''' <summary>
    ''' Clicking the zone group clears the zone selection through DeseleccionarCombo and empties the
    ''' lower lists. It then recomputes postal codes without calling ComprobarSelectores, so
    ''' VarTerritorio keeps the previous zone values until the next rebuild.
    ''' </summary>
    Private Sub GrpZonas_Click(sender As System.Object, e As System.EventArgs) Handles GrpZonas.Click
        Call DeseleccionarCombo(Dev_LstZonas)


        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()


        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True)
        If rgOperacion.SelectedIndex = 1 Then
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If
        CalculaCPs()

        If rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    Private Sub Dev_LstZonas_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstZonas.KeyUp
        Call Dev_LstZonas_MouseUp(Dev_LstZonas, Nothing)
    End Sub
    Private Sub Dev_LstZonas_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstZonas.MouseUp

        ' With nothing selected the handler returns before clearing anything, so the lower lists
        ' keep their contents.
        If sender.SelectedIndex = -1 Then Exit Sub

        Application.DoEvents()
        sender.Refresh()

        ' While cargando is True the cascade is suppressed, but the list has already been
        ' refreshed above.
        If cargando = True Then Exit Sub

        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()


        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True)
        If rgOperacion.SelectedIndex = 1 Then
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If
        ' The selection strings must be rebuilt before RellenarConcesiones, because its query
        ' reads Var_Zona and Var_Region.
        ComprobarSelectores()
        RellenarConcesiones()


        Dev_LstPtosVenta.Items.Clear()

        RellenarProvincias()
        CalculaCPs()

        If rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    ''' <summary>
    ''' Lists the concessions of the selected zones, optionally limited to the selected regions. It
    ''' first reads the longest IDCONCESION for the current network to fix the padding width, and
    ''' uses 3 when the table gives no value.
    ''' </summary>
    Private Sub RellenarConcesiones()

        Dev_LstConcesiones.Items.Clear()
        Dim ds As DataSet
        Dim strSQL As String

        Dim longIDConcesion = 3
        strSQL = "SELECT max(len(IDCONCESION)) FROM red_redes_7 RED WHERE red.ID_RED='" & id_red & "' "
        ds = New DataSet
        ds = WebDs.MyReader(strSQL, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        ' MAX over no matching rows still returns one row holding NULL, so Rows(0) exists and
        ' IsNull keeps the default width of 3.
        If Not ds.Tables("Table").Rows(0).IsNull(0) Then
            longIDConcesion = CInt(ds.Tables("Table").Rows(0).Item(0))
        End If


        Dim strCeros As String = ""
        ' Builds one zero per digit of width. For a width of 4, strCeros is "0000" and
        ' RIGHT('0000'+'25',4) yields '0025', so every concession code has the same length.
        For x = 0 To longIDConcesion - 1
            strCeros += "0"
        Next

        ' The base query restricts by the selected zones only and orders by zone then code, so the
        ' concessions of each zone appear together.
        strSQL = "SELECT distinct RIGHT('" & strCeros & "'+cast(concesion.IDCONCESION AS varchar)," & longIDConcesion &
                ") AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA FROM idr_idp_redes_7 idr_idp " &
                " INNER JOIN" &
                " (red_redes_7 red INNER JOIN concesion_redes_7 concesion ON red.IDZONA = concesion.IDZONA " &
                " and red.ID_RED=" & id_red & " and red.ID_RED=concesion.ID_RED " &
                " AND red.IDCONCESION = concesion.IDCONCESION) ON " &
                " idr_idp.IDPROV = red.IDPROV WHERE concesion.IDZONA in(" & VarTerritorio.Var_Zona & ") " &
                " AND red.ID_RED=" & id_red & " AND idr_idp.EMPRESA = red.EMPRESA" &
                " AND idr_idp.ID_RED = red.ID_RED " &
                " ORDER BY concesion.IDZONA,IDCONCESION"

        ' When regions are selected, the same query is replaced by one that also filters
        ' idr_idp.IDREGION by those region codes.
        If VarTerritorio.Var_Region <> "" Then
            strSQL = "SELECT distinct RIGHT('" & strCeros & "'+cast(concesion.IDCONCESION AS varchar)," & longIDConcesion &
                    ") AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA FROM idr_idp_redes_7 idr_idp " &
                    " INNER JOIN" &
                    " (red_redes_7 red INNER JOIN concesion_redes_7 concesion ON red.IDZONA = concesion.IDZONA " &
                    " and red.ID_RED=" & id_red & " and red.ID_RED=concesion.ID_RED " &
                    " AND red.IDCONCESION = concesion.IDCONCESION) ON " &
                    " idr_idp.IDPROV = red.IDPROV WHERE idr_idp.IDREGION in(" & VarTerritorio.Var_Region & ") " &
                    " AND concesion.idzona in(" & VarTerritorio.Var_Zona & ") " &
                    " AND red.ID_RED=" & id_red & " AND idr_idp.EMPRESA = red.EMPRESA" &
                    " AND idr_idp.ID_RED = red.ID_RED" &
                    " ORDER BY concesion.IDZONA,IDCONCESION;"
        End If

        ds.Tables.Clear()
        ds = WebDs.MyReader(strSQL, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For x = 0 To ds.Tables("Table").Rows.Count - 1
                ' Only the padded code and the name go into the item, as "code | name". The IDZONA
                ' column is selected but not shown.
                Dev_LstConcesiones.Items.Add(ds.Tables("Table").Rows(x).Item(0).ToString & " | " & ds.Tables("Table").Rows(x).Item(1).ToString)
            Next
        End If
        ' Clears any selection left on the refilled concession list before the next rebuild.
        For a = 0 To Dev_LstConcesiones.ItemCount - 1
            Dev_LstConcesiones.SetSelected(a, False)
        Next
    End Sub
    ''' <summary>
    ''' Clicking the concession group clears that selection and the lower lists, then recomputes
    ''' postal codes without rebuilding the selection strings.
    ''' </summary>
    Private Sub GrpConcesiones_Click(sender As System.Object, e As System.EventArgs) Handles GrpConcesiones.Click
        Call DeseleccionarCombo(Dev_LstConcesiones)

        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()


        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True)
        If rgOperacion.SelectedIndex = 1 Then
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If
        CalculaCPs()

        If rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    Private Sub Dev_LstConcesiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstConcesiones.KeyUp
        Call Dev_LstConcesiones_MouseUp(Dev_LstConcesiones, Nothing)
    End Sub
    ''' <summary>
    ''' Unlike the zone handler, this one checks cargando before DoEvents and has no empty-selection
    ''' check. Points of sale are cleared only when UserInfo.PuntosVenta is True. Provinces are then
    ''' refilled through the zone-and-concession branch, because ComprobarSelectores has just set
    ''' Var_Concesion.
    ''' </summary>
    Private Sub Dev_LstConcesiones_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstConcesiones.MouseUp

        If cargando = True Then Exit Sub

        Application.DoEvents()
        sender.Refresh()

        ' When UserInfo.PuntosVenta is False, the existing points-of-sale items and their
        ' selection survive the concession change.
        If UserInfo.PuntosVenta = True Then Dev_LstPtosVenta.Items.Clear()

        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me, GetType(WaitForm_SetDescription.WaitForm1), True, True)
        If rgOperacion.SelectedIndex = 1 Then
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Recalculando ventas...")
        End If
        ' This rebuild picks up the new concession codes, which RellenarProvincias needs to build
        ' its join on red.IDCONCESION.
        ComprobarSelectores()
        RellenarProvincias()
        CalculaCPs()

        If rgOperacion.SelectedIndex = 1 Then
            cargarValoresMercado()
        End If

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    ''' <summary>
    ''' Keyboard changes on the province list go through the province mouse handler with Nothing as
    ''' the event arguments.
    ''' </summary>
    Private Sub Dev_LstProvincia_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstProvincia.KeyUp
        Call Dev_LstProvincia_MouseUp(Dev_LstProvincia, Nothing)
    End Sub


End Class
