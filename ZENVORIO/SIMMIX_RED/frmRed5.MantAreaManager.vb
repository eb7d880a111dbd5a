Imports DevExpress.XtraEditors
Imports PELRAVEL_Base

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' After confirmation, builds one SQL batch for the active tab. The batch deletes the red_7
    ''' rows matched by the current selection and then rebuilds coverage in the unassigned bucket.
    ''' That bucket is IDZONA 99, IDCONCESION 999, IDPV 9999 and IDARMA 99, by column order in the
    ''' inserts. Finally the network is reloaded.
    ''' </summary>
    Private Sub btnBorrarTerritorio_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles navBorrarTerr.ElementClick
        If (XtraMessageBox.Show("¿Está seguro de querer incluir el territorio seleccionado en el 'Territorio sin asignar'?", "Borrar territorio", MessageBoxButtons.YesNo) = DialogResult.Yes) Then
            Dim Sql As String = ""

            Select Case Dev_DockTab.SelectedTabPage.Name
                Case "Dev_Mantenimiento"

                    ' Fills sqlWhereAsigOrMant from the maintenance lists; the DELETE below
                    ' depends on it.
                    ComprobarSeleccionMantenimiento()

                    Sql = "DELETE FROM red_7 "
                    ' When a region was chosen, the filter refers to the idr_idp alias, so the
                    ' T-SQL "DELETE table FROM source" form is used. IndexOf is case-sensitive and
                    ' matches the uppercase "IDR_IDP.IDREGION" clause.
                    If sqlWhereAsigOrMant.IndexOf("IDR_IDP") >= 0 Then
                        Sql = "DELETE red_7 from idr_idp_7 idr_idp "
                    End If

                    Sql &= sqlWhereAsigOrMant

                    ' For every location (IDPROV, NMUNI, CPOST) whose rounded split no longer
                    ' totals 100, the shortfall is added to its existing IDZONA 99 row. For
                    ' example, if rows of 60 and 40 remain as just 60, an existing zone-99 row
                    ' gains 40.
                    Sql &= "UPDATE red_7 " &
                            "SET red_7.SPLIT = red_7.SPLIT + R.SPLIT " &
                                "FROM (SELECT '" & UserInfo.IdUnico.Trim & "' AS IDUNICO,'" & UserInfo.Red.Trim & "' AS EMPRESA,99 AS IDZONA,999 AS IDCONCESION," &
                                      "IDPROV,NMUNI,CPOST,9999 AS IDPV,100-round(SUM(SPLIT),2) AS SPLIT " &
                                      "FROM red_7 WHERE IDUNICO='" & UserInfo.IdUnico.Trim & "' AND EMPRESA='" & UserInfo.Red.Trim & "' " &
                                             "GROUP BY IDPROV,NMUNI,CPOST HAVING round(SUM(SPLIT),2)<>100) R " &
                            "WHERE red_7.IDPROV = R.IDPROV " &
                                  "AND red_7.NMUNI = R.NMUNI " &
                                  "AND red_7.CPOST = R.CPOST " &
                                  "AND red_7.IDUNICO = R.IDUNICO " &
                                  "AND red_7.EMPRESA = R.EMPRESA " &
                                  "AND red_7.IDZONA=99 "

                    ' Runs after the UPDATE in the same batch, so locations that had a zone-99 row
                    ' are already back at 100 and are skipped here. A location left at 60 with no
                    ' such row gets a new unassigned row of 40.
                    Sql &= " insert into red_7 " &
                            "select '" & UserInfo.IdUnico.Trim() & "','" & UserInfo.Red.Trim & "',99,999,IDPROV,NMUNI,CPOST,9999," &
                                   "100-round(SUM(SPLIT),2) as SPLIT,99 " &
                                   "from red_7  where IDUNICO='" & UserInfo.IdUnico.Trim & "' and EMPRESA='" & UserInfo.Red.Trim & "' " &
                                   "group by IDPROV,NMUNI,CPOST having round(SUM(SPLIT),2)<>100 "

                    ' Covers locations in territorio_7 that have no red_7 row at all, for example
                    ' when every share of a postal code was deleted. Each such location gets a new
                    ' unassigned row at 100.
                    Sql &= " insert into red_7 " &
                             "select '" & UserInfo.IdUnico.Trim() & "','" & UserInfo.Red.Trim() & "',99,999,t.IDPROV,t.NMUNI,t.CPOST,9999,100,99 " &
                             "from administracionOnline.dbo.territorio_7 t " &
                                  "left join (select * from red_7 " &
                                             "where IDUNICO='" & UserInfo.IdUnico.Trim & "' and EMPRESA='" & UserInfo.Red.Trim & "' ) r " &
                                  "on t.IDPROV=r.IDPROV and t.NMUNI=r.NMUNI and t.CPOST=r.CPOST " &
                             "where r.cpost is null "

                ' The assignment filter works only on company, IDUNICO, province, municipality and
                ' postal code. It therefore removes every share of the matched locations, so only
                ' the missing-territory insert is needed to restore them at 100.
                Case "Dev_Asignacion"

                    ComprobarSeleccionAsignacion()
                    Sql = "DELETE FROM red_7 "
                    Sql &= sqlWhereAsigOrMant

                    Sql &= " insert into red_7 " &
                            "select '" & UserInfo.IdUnico.Trim() & "','" & UserInfo.Red.Trim() & "',99,999,t.IDPROV,t.NMUNI,t.CPOST,9999,100,99 " &
                             "from administracionOnline.dbo.territorio_7 t left join (select * from red_7 " &
                                                                                            "where IDUNICO='" & UserInfo.IdUnico.Trim & "' and EMPRESA='" & UserInfo.Red.Trim & "' ) r " &
                             "on t.IDPROV=r.IDPROV and t.NMUNI=r.NMUNI and t.CPOST=r.CPOST " &
                             "where r.cpost is null "

            End Select

            ' The whole batch is sent in one MyReader call. CargarRedActual is called only after
            ' that call returns.
            MyReader(Sql, , , , UserInfo.DataBase)

            CargarRedActual()

        End If
    End Sub

    ''' <summary>
    ''' On a right-click outside a column header, and only when UserInfo.PuntosVenta is on, shows a
    ''' hint for the selected row's location. The hint lists each level-2, level-3 and level-4 name
    ''' with its split percentage.
    ''' </summary>
    Private Sub grdMantenimiento_MouseUp(sender As Object, e As MouseEventArgs) Handles grdMantenimiento.MouseUp

        ' Or evaluates both sides, and either a non-right button or PuntosVenta being off exits at
        ' once.
        If e.Button <> Windows.Forms.MouseButtons.Right Or UserInfo.PuntosVenta = False Then Exit Sub
        If gvMantenimiento.CalcHitInfo(e.Location).HitTest <> DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.Column Then
            toolTipController.HideHint()
            Dim tipController As DevExpress.Utils.ToolTipController = toolTipController
            Dim sb As New Text.StringBuilder

            Try
                ' These cells are converted to Integer. Text that is not numeric throws, and the
                ' Catch below reports it.
                Dim Idz1 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel1_Id)
                Dim Idz2 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel2_Id)
                Dim idz3 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel3_Id)
                Dim Idz4 As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), UserInfo.nivelesRed.Nivel4_Id)

                Dim ds As DataSet

                ' CInt followed by ToString drops leading zeros, so a displayed "08" is sent as 8.
                Dim IDPROV As String = CInt(gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), "IDPROV")).ToString()
                Dim PROVINCIA As String = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), constPROVINCIA)
                ' Apostrophes are doubled for the SQL literal. The doubled form also appears in
                ' the hint title built below.
                Dim NMUNI As String = Replace(gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), "MUNICIPIO"), "'", "''")
                ' The displayed code, such as "08001", becomes the integer 8001 and is placed
                ' unquoted in the query.
                Dim CPOST As Integer = gvMantenimiento.GetRowCellDisplayText(gvMantenimiento.GetSelectedRows(0), "CP")
                ' Each level table is joined on IDUNICO, EMPRESA and all of its parent keys, and
                ' the names are aliased to the level captions. SPLIT>0 leaves out zero-share rows.
                Dim miSelect As String = _
                    "SELECT r.*,a.NOMBRE as [" & UserInfo.nivelesRed.Nivel1 & "]," &
                    "z.NOMBRE as [" & UserInfo.nivelesRed.Nivel2 & "]," &
                    "c.NOMBRE as [" & UserInfo.nivelesRed.Nivel3 & "]," &
                    "p.NOMBRE as [" & UserInfo.nivelesRed.Nivel4 & "] " &
                    "FROM red_7 r,ARMA_7 a,ZONA_7 z,concesion_7 c,puntosventa_7 p " &
                    "WHERE r.IDUNICO='" & UserInfo.IdUnico.Trim & "' AND r.EMPRESA='" & UserInfo.Red.Trim() & "' AND r.IDUNICO=a.IDUNICO " &
                    "AND r.EMPRESA=a.EMPRESA AND r.idarma=a.IDARMA  " &
                    "AND r.IDARMA=z.IDARMA AND r.IDUNICO=z.IDUNICO AND r.EMPRESA=z.EMPRESA AND r.IDARMA=z.IDARMA AND r.IDZONA=z.IDZONA " &
                    "AND r.IDUNICO=c.IDUNICO AND r.EMPRESA=c.EMPRESA AND r.IDARMA=c.IDARMA AND r.IDZONA=c.IDZONA AND r.IDCONCESION=c.IDCONCESION " &
                    "AND r.IDUNICO=p.IDUNICO AND r.EMPRESA=p.EMPRESA AND r.IDARMA=p.IDARMA AND r.IDZONA=p.IDZONA AND r.IDCONCESION=p.IDCONCESION AND r.IDPV=p.IDPV " &
                    "AND r.IDPROV=" & IDPROV & " AND r.NMUNI='" & NMUNI & "' AND r.CPOST=" & CPOST &
                    " AND R.SPLIT>0 "
                Dim InfoToolTip As String = PROVINCIA & vbTab & NMUNI & vbTab & CPOST

                ds = MyReader(miSelect, True, , "Inf", UserInfo.DataBase)
                With ds
                    If .Tables("Inf").Rows.Count > 0 Then
                        For i As Integer = 0 To .Tables("Inf").Rows.Count - 1
                            sb.AppendLine("")
                            With .Tables("Inf")
                                ' The row columns are read by the same level captions used as
                                ' aliases in the SELECT, so those captions must match the aliases.
                                sb.AppendLine(.Rows(i)(UserInfo.nivelesRed.Nivel2) & vbTab &
                                             .Rows(i)(UserInfo.nivelesRed.Nivel3) & vbTab &
                                             .Rows(i)(UserInfo.nivelesRed.Nivel4) & vbTab &
                                             .Rows(i)("SPLIT") & "%")
                            End With
                        Next
                        sb.AppendLine("")
                        ' The hint appears only when at least one share was found. Otherwise
                        ' nothing is shown, because the old hint was already hidden above.
                        tipController.ShowHint(sb.ToString, InfoToolTip)
                    End If
                End With
            Catch ex As Exception
                MessageBox.Show("Error accediendo a información." & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Same lookup as the maintenance grid handler, but it reads the selected row of the assignment
    ''' view and is wired to the view's MouseUp.
    ''' </summary>
    Private Sub gvAsignacion_MouseUp(sender As Object, e As MouseEventArgs) Handles gvAsignacion.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Or UserInfo.PuntosVenta = False Then Exit Sub
        If gvAsignacion.CalcHitInfo(e.Location).HitTest <> DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.Column Then
            toolTipController.HideHint()

            Dim tipController As DevExpress.Utils.ToolTipController = toolTipController
            Dim sb As New Text.StringBuilder
            Try
                Dim Idz1 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel1_Id)
                Dim Idz2 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel2_Id)
                Dim idz3 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel3_Id)
                Dim Idz4 As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), UserInfo.nivelesRed.Nivel4_Id)

                Dim ds As DataSet

                Dim IDPROV As String = CInt(gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), "IDPROV")).ToString()
                Dim PROVINCIA As String = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), constPROVINCIA)
                Dim NMUNI As String = Replace(gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), "MUNICIPIO"), "'", "''")
                Dim CPOST As Integer = gvAsignacion.GetRowCellDisplayText(gvAsignacion.GetSelectedRows(0), "CP")
                Dim miSelect As String = _
                    "SELECT r.*,a.NOMBRE as [" & UserInfo.nivelesRed.Nivel1 & "]," &
                    "z.NOMBRE as [" & UserInfo.nivelesRed.Nivel2 & "]," &
                    "c.NOMBRE as [" & UserInfo.nivelesRed.Nivel3 & "]," &
                    "p.NOMBRE as [" & UserInfo.nivelesRed.Nivel4 & "] " &
                    "FROM red_7 r,ARMA_7 a,ZONA_7 z,concesion_7 c,puntosventa_7 p " &
                    "WHERE r.IDUNICO='" & UserInfo.IdUnico.Trim & "' AND r.EMPRESA='" & UserInfo.Red.Trim() & "' AND r.IDUNICO=a.IDUNICO " &
                    "AND r.EMPRESA=a.EMPRESA AND r.idarma=a.IDARMA  " &
                    "AND r.IDARMA=z.IDARMA AND r.IDUNICO=z.IDUNICO AND r.EMPRESA=z.EMPRESA AND r.IDARMA=z.IDARMA AND r.IDZONA=z.IDZONA " &
                    "AND r.IDUNICO=c.IDUNICO AND r.EMPRESA=c.EMPRESA AND r.IDARMA=c.IDARMA AND r.IDZONA=c.IDZONA AND r.IDCONCESION=c.IDCONCESION " &
                    "AND r.IDUNICO=p.IDUNICO AND r.EMPRESA=p.EMPRESA AND r.IDARMA=p.IDARMA AND r.IDZONA=p.IDZONA AND r.IDCONCESION=p.IDCONCESION AND r.IDPV=p.IDPV " &
                    "AND r.IDPROV=" & IDPROV & " AND r.NMUNI='" & NMUNI & "' AND r.CPOST=" & CPOST &
                    " AND R.SPLIT>0 "
                Dim InfoToolTip As String = PROVINCIA & vbTab & NMUNI & vbTab & CPOST

                ds = MyReader(miSelect, True, , "Inf", UserInfo.DataBase)
                With ds
                    If .Tables("Inf").Rows.Count > 0 Then
                        For i As Integer = 0 To .Tables("Inf").Rows.Count - 1
                            sb.AppendLine("")
                            With .Tables("Inf")
                                sb.AppendLine(.Rows(i)(UserInfo.nivelesRed.Nivel2) & vbTab &
                                             .Rows(i)(UserInfo.nivelesRed.Nivel3) & vbTab &
                                             .Rows(i)(UserInfo.nivelesRed.Nivel4) & vbTab &
                                             .Rows(i)("SPLIT") & "%")
                            End With
                        Next
                        sb.AppendLine("")
                        tipController.ShowHint(sb.ToString, InfoToolTip)
                    End If
                End With
            Catch ex As Exception
                MessageBox.Show("Error accediendo a información." & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

#Region "AreaManager y Zonas"

    ''' <summary>
    ''' Prepares the area-manager group for inserting a new entry. It hides the grid, deselects and
    ''' disables the upper lists, empties the lists that depend on them, resets their captions to
    ''' the level names, shows GC_AM and records insert mode in accionGrupo.
    ''' </summary>
    Private Sub amInsertar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles amanagerInsertar.ElementClick
        LimpiarAreaManager()
        GC_Zonas.Text = "Insertar " & UserInfo.nivelesRed.Nivel1 & "..."

        grdMantenimiento.Visible = False

        ' Items are deselected one index at a time before the list is disabled, so no earlier
        ' area-manager choice is left selected.
        For i As Integer = 0 To Dev_lstMantAM.Items.Count - 1
            Dev_lstMantAM.SetSelected(i, False)
        Next
        Dev_lstMantAM.Enabled = False

        Dev_lstMantZonas.Items.Clear()
        GCMantZonas.Text = UserInfo.nivelesRed.Nivel2

        Dev_lstMantConcesiones.Items.Clear()
        GCMantConcesiones.Text = UserInfo.nivelesRed.Nivel3
        Dev_lstMantConcesiones.Enabled = False

        Dev_lstMantpv.Items.Clear()
        GCMantpv.Text = UserInfo.nivelesRed.Nivel4
        Dev_lstMantpv.Enabled = False

        For i As Integer = 0 To Dev_lstMantRegiones.Items.Count - 1
            Dev_lstMantRegiones.SetSelected(i, False)
        Next
        Dev_lstMantRegiones.Enabled = False
        Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = "Provincias"
        Dev_lstMantProvincias.Enabled = False

        GC_AM.Visible = True
        ' Shows GC_AM with MostrarGrupo, using 216 and 5, the same values as the edit handler.
        MostrarGrupo(GC_AM, 216, 5)

        accionGrupo = constAccionInsertar

        TileNavPane1.HideDropDownWindow()
    End Sub

    ''' <summary>
    ''' Requires exactly one area manager to be selected. The entry with ID 99 cannot be edited; any
    ''' other is loaded into GC_AM by CargarAreaManager, and accionGrupo is set to edit mode.
    ''' </summary>
    Private Sub amanagerEditar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles amanagerEditar.ElementClick

        If Dev_lstMantAM.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel1 & " que quiere editar.", "Simmix", MessageBoxButtons.OK)
            ' Only this failure path calls HabilitarControles for the maintenance tab; the ID 99
            ' refusal below just exits.
            HabilitarControles(constTabMANTENIMIENTO, True)
            Exit Sub
        End If

        ' The ID is the text before " | ", using the same 1-based InStr arithmetic as the
        ' selection methods.
        Dim IdAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0,
                                                            InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)

        ' IdAM is a String compared with the number 99, so VB converts it to a number first. Both
        ' "99" and "099" therefore match.
        If IdAM = 99 Then
            XtraMessageBox.Show("El " & UserInfo.nivelesRed.Nivel1 & " " & Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString & " no se puede editar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        txtMantAMN.Text = IdAM
        txtMantAMN.Enabled = True
        GC_Zonas.Text = UserInfo.nivelesRed.Nivel1 & ": " & IdAM

        CargarAreaManager()

        grdMantenimiento.Visible = False
        Dev_lstMantAM.Enabled = False
        Dev_lstMantZonas.Enabled = False
        Dev_lstMantConcesiones.Enabled = False
        Dev_lstMantpv.Enabled = False

        Dev_lstMantRegiones.Enabled = False
        Dev_lstMantProvincias.Enabled = False

        GC_AM.Visible = True
        MostrarGrupo(GC_AM, 216, 5)
        accionGrupo = constAccionEditar
        TileNavPane1.HideDropDownWindow()
    End Sub

    ''' <summary>
    ''' Removes one area manager. Its red_7 rows are re-keyed to the unassigned values and merged
    ''' with manager 99's existing rows, its Arma_7 record is deleted, and the maintenance timestamp
    ''' is updated. The lists and grids are then reloaded.
    ''' </summary>
    Private Sub amanagerBorrar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles amanagerBorrar.ElementClick
        If Dev_lstMantAM.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar un/a solo/a " & UserInfo.nivelesRed.Nivel1 & " que quiere borrar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim IdAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0,
                                                        InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 1)
        ' The name is the text after " | ". For "12 | Norte", InStr gives 3, so the start index is
        ' 3 + 2 = 5 and the length is 10 - 3 - 2 = 5, which yields "Norte".
        Dim NombreAM As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") + 2,
            Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Length - InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString, " | ") - 2)
        If IdAM = 99 Then
            XtraMessageBox.Show("El area manager " & Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString & " no se puede borrar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        txtMantZonaAM.Text = IdAM
        txtMantZonaAM.Enabled = False

        ' The time is taken before the confirmation dialog, and the same local value is later
        ' shown in lblDatoLastMod.
        Dim d As DateTime = Now()

        If XtraMessageBox.Show("Esta acción borrará el " & UserInfo.nivelesRed.Nivel1 & " seleccionada y todas sus " & UserInfo.nivelesRed.Nivel2 & ", " &
                               UserInfo.nivelesRed.Nivel3 & " y " & UserInfo.nivelesRed.Nivel4 & "." &
                               "El Territorio afectado pasará al area manager: '99 - Sin Terr. Asignado'." &
                               "¿Está seguro que quiere continuar?",
                               "Borrar el " & UserInfo.nivelesRed.Nivel1 & ": " & NombreAM, MessageBoxButtons.YesNo) = vbYes Then

            ' #a holds the rows of the manager being deleted and #b holds manager 99's current
            ' rows, both for this IDUNICO. Both are copied before anything in red_7 is deleted.
            Dim _Select As String = "SELECT * into #a from red_7 " &
                                    "WHERE IDARMA=" & IdAM & " AND IDUNICO='" & UserInfo.IdUnico & "' "
            _Select &= " SELECT * into #b from red_7 " &
                                     "WHERE IDARMA=99 AND IDUNICO='" & UserInfo.IdUnico & "' "

            ' Every copied row is moved to the unassigned keys: area manager 99, zone 99,
            ' concession 999 and point of sale 9999.
            _Select &= "UPDATE #a " &
                            "SET IDARMA=99, IDZONA=99, " &
                            "IDCONCESION=999, IDPV=9999 "

            _Select &= "DELETE FROM red_7 " &
                       "WHERE IDARMA=" & IdAM & " AND IDUNICO='" & UserInfo.IdUnico & "' "

            ' Manager 99's rows are deleted too, so the merge below can reinsert them without
            ' leaving duplicate keys.
            _Select &= "DELETE FROM red_7 " &
                      "WHERE IDARMA=99 AND IDUNICO='" & UserInfo.IdUnico & "' "


            ' UNION ALL plus GROUP BY merges shares of the same location. If manager 12 held CP
            ' 8001 at 30% and manager 99 held it at 70%, a single unassigned row at 100 is
            ' inserted.
            _Select &= "INSERT INTO red_7 SELECT [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], SUM([SPLIT]) as SPLIT,IDARMA " &
                       " from (select * from #a UNION ALL select * from #b)  a " &
                       "GROUP BY [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], IDARMA "

            _Select &= "DELETE FROM Arma_7 " &
                       "WHERE IDARMA=" & IdAM & " AND IDUNICO='" & UserInfo.IdUnico & "' "

            ' All these statements are sent as one batch, so the temporary tables created at the
            ' start are still available to the later statements.
            MyReader(_Select, , , , UserInfo.DataBase)

            ' Sent as a separate call after the batch; the server's getdate() stamps ULTIMA_MOD
            ' for this IDUNICO.
            _Select = "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() " &
                      "where ID_USER = '" & UserInfo.IdUnico & "' "

            MyReader(_Select, , , , UserInfo.DataBase)

        Else
            ' Cancelling restores the cursor and leaves the data and lists untouched.
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' The manager, region and assignment-province lists are reloaded.
        ' RellenarProvinciasAsignacion also empties the maintenance-province, municipality and
        ' postal-code lists.
        RellenarAreasManager()
        RellenarRegiones()
        RellenarProvinciasAsignacion()
        Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = ""


        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        txtAsigFiltro.Text = ""


        ' One empty DataSet is bound to both grids and their columns are removed, so neither grid
        ' keeps rows from before the delete.
        Dim ds As New DataSet

        grdMantenimiento.DataSource = ds
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "

        grdAsignacion.DataSource = ds
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "

        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        ' Shows the local time captured before the confirmation, not the server time written by
        ' getdate().
        lblDatoLastMod.Text = d.ToShortDateString() & " " & d.ToShortTimeString()
        TileNavPane1.HideDropDownWindow()
        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
End Namespace
