' Removes a concession (the network's third level) from the maintenance data and cleans up the
' form afterwards. The click handler first checks that exactly one concession is selected. It then
' reads the ids from list items of the form "id | name" and asks for confirmation. Next it sends
' one SQL batch that moves the concession's territory rows into the 99/99/999/9999 bucket and
' deletes the concession, stamps the last-modification date, and finally reloads lists and empties
' grids. BorrarCamposAdicionales strips dynamically added field controls from a container, and
' GetList turns a multi-selection into comma-joined ids.
Imports DevExpress.XtraEditors
Imports System.Linq

Namespace SIMMIX_RED
Partial Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaraciones"

#End Region

    Private Sub BorrarCamposAdicionales(ByVal tipo As String, ByRef control As Control, ByVal Red As String)
        ' NUM_ID joins the 4-digit zero-padded field number with the smallest 4-digit padded
        ' subfield number, so field 12 with subfields 3 and 5 gives "00120003", an 8-character key
        ' compared against control names below.
        Dim str As String = "select TIPO,NUM_CAMPO + NUM_SUBCAMPO as NUM_ID from "
        str += "(Select TIPO, right('0000' + cast([NUM_CAMPO] as varchar(4)),4) as  NUM_CAMPO,MIN(right('0000' + cast([NUM_SUBCAMPO] as varchar(4)),4)) as NUM_SUBCAMPO from "
        ' Concession definitions and sales-point definitions live in separate tables; any tipo
        ' other than constCONCESION reads the sales-point one.
        If tipo = constCONCESION Then
            str += " administracionOnline.dbo.usrDefConcesionesEmpresa" & "_" & "7 "
        Else
            str += " administracionOnline.dbo.usrDefPuntosVentaEmpresa" & "_" & "7 "
        End If
        ' Field definitions apply either to the current user's company or to every company
        ' ('TODAS'); quotes in the company name are doubled to stay inside the literal.
        str += "where EMPRESA in ('" & Declaraciones.UserInfo.Red.Trim.Replace("'", "''") & "','TODAS') "
        str += "group by  TIPO, right('0000' + cast([NUM_CAMPO] as varchar(4)),4)) a"
        Try
            Dim ds2 As DataSet
            ds2 = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_PASSWORD", "table", Declaraciones.UserInfo.DataBase)
            For k As Integer = 0 To ds2.Tables("table").Rows.Count - 1
                ' Walks a copied list, so removals by key don't change the sequence being
                ' enumerated.
                For Each c As Control In control.Controls.Cast(Of Control)().ToList()
                    ' The key is the last 8 characters of a control name, so only names longer
                    ' than 8 characters are considered.
                    If c.Name.ToString.Length > 8 Then
                        Select Case ds2.Tables("table").Rows(k)("TIPO").ToString
                            Case "TEXT"
                                If TypeOf c Is DevExpress.XtraEditors.TextEdit Then
                                    ' A text field is matched by its id suffix, and its caption
                                    ' label is removed too, found by the name "lbl" plus the same
                                    ' 8 characters.
                                    If c.Name.ToString.Substring(c.Name.ToString.Length - 8, 8) = ds2.Tables("table").Rows(k)("NUM_ID").ToString Then
                                        control.Controls.RemoveByKey(c.Name)
                                        control.Controls.RemoveByKey("lbl" & c.Name.ToString.Substring(c.Name.ToString.Length - 8, 8))
                                    End If
                                End If
                                Dim text As String
                                text = c.Text
                            ' Radio and check groups are removed by control type alone, without
                            ' comparing the id suffix.
                            Case "RADIOGROUP"
                                If TypeOf c Is DevExpress.XtraEditors.RadioGroup Then
                                    control.Controls.RemoveByKey(c.Name)
                                End If
                            Case "CHECKGROUP"
                                If TypeOf c Is DevExpress.XtraEditors.CheckedListBoxControl Then
                                    control.Controls.RemoveByKey(c.Name)
                                End If
                        End Select
                    End If
                Next
            Next
        Catch ex As Exception
            ' Errors are only shown; controls already removed before the failure stay removed.
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub concBorrar2_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles concBorrar2.ElementClick
        If Dev_lstMantConcesiones.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar un/a solo/a " & Declaraciones.UserInfo.nivelesRed.Nivel3 & " que quiere borrar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' InStr is 1-based, so its result minus 1 is the id's length: for "12 | Norte" InStr gives
        ' 3 and Substring(0, 2) yields "12". An item must be selected in the area-manager and zone
        ' lists, because SelectedIndex -1 would fail here.
        Dim idarma As String = Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantAM.Items(Dev_lstMantAM.SelectedIndex).ToString(), " | ") - 1)
        Dim idzona As String = Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantZonas.Items(Dev_lstMantZonas.SelectedIndex).ToString(), " | ") - 1)
        Dim idconcesion As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString(), " | ") - 1)
        ' For "12 | Norte" (length 10) this reads Substring(5, 10-3-2) and returns "Norte".
        Dim nombre As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString(), " | ") + 2, Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString(), " | ") - 2)

        ' Concession 999 is the "Sin Terr. Asignado" bucket that receives the territory, so it
        ' cannot itself be deleted.
        If idconcesion = 999 Then
            XtraMessageBox.Show("La " & Declaraciones.UserInfo.nivelesRed.Nivel3 & " " & Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString & " no se puede borrar.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' Taken before the confirmation and shown later as the last-modification time.
        Dim lasteditdt As Date = Now
        If XtraMessageBox.Show("Esta acción borrará la " & Declaraciones.UserInfo.nivelesRed.Nivel3 & " seleccionada. El Territorio afectado pasará a la " & Declaraciones.UserInfo.nivelesRed.Nivel3 & ": '999 - Sin Terr. Asignado'." & "¿Está seguro que quiere continuar?", "Borrar la " & Declaraciones.UserInfo.nivelesRed.Nivel3 & ": " & nombre, MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then

            Dim idUnico As String = Declaraciones.UserInfo.IdUnico.Replace("'", "''")
            Dim str As String
            ' The affected rows (#a) and the existing IDARMA 99 rows (#b) are copied first because
            ' both sets are deleted below. #a is relabelled 99/99/999/9999, and the union is
            ' reinserted grouped, so rows whose columns all match merge with summed SPLIT, e.g.
            ' 0.4 + 0.6 = 1.0.
            str = "SELECT * into #a from red_7 WHERE IDARMA=" & idarma & " AND IDZONA=" & idzona & " AND IDCONCESION=" & idconcesion & " AND IDUNICO='" & idUnico & "' "
            str += " SELECT * into #b from red_7 WHERE IDARMA=99 AND IDUNICO='" & idUnico & "' "
            str += "UPDATE #a SET IDARMA=99, IDZONA=99, IDCONCESION=999, IDPV=9999 "
            str += "DELETE FROM red_7 WHERE IDARMA=" & idarma & " AND IDZONA=" & idzona & " AND IDCONCESION=" & idconcesion & " AND IDUNICO='" & idUnico & "' "
            str += "DELETE FROM red_7 WHERE IDARMA=99 AND IDUNICO='" & Declaraciones.UserInfo.IdUnico.Trim.Replace("'", "''") & "' "
            str += "INSERT INTO red_7 SELECT [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], SUM([SPLIT]) as SPLIT,IDARMA  from  (select * from #a UNION ALL select * from #b)  a GROUP BY [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], IDARMA "
            ' Last, the concession's own definition row is removed; here IDZONA is written as a
            ' quoted literal.
            str += "DELETE FROM concesion_7 WHERE IDARMA=" & idarma & " AND IDZONA='" & idzona.Replace("'", "''") & "' AND IDCONCESION=" & idconcesion & " AND IDUNICO='" & idUnico & "' "
            PELRAVEL_Base.WebDs.MyReader(str, False, "WEBDS_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

            ' Records the change time on the user's maintenance record.
            str = "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & idUnico & "' "
            PELRAVEL_Base.WebDs.MyReader(str, False, "WEBDS_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

        Else
            ' Declining leaves the data and the form untouched.
            Exit Sub
        End If

        ' The refresh runs only after a confirmed deletion.
        Cursor.Current = Cursors.WaitCursor
        RellenarAreasManager()
        RellenarRegiones()
        RellenarProvinciasAsignacion()
        Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = ""
        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        txtAsigFiltro.Text = ""

        ' Binding a new empty DataSet and clearing columns blanks both grids.
        HabilitarControles(constTabMANTENIMIENTO, True)
        Dim ds As New DataSet
        grdMantenimiento.DataSource = ds
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "
        grdAsignacion.DataSource = ds
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        lblDatoLastMod.Text = lasteditdt.ToShortDateString & " " & lasteditdt.ToShortTimeString
        TileNavPane1.HideDropDownWindow()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' strId is appended to, not reset, so the caller's starting value is kept. Selected "3 | A"
    ''' and "7 | B" give "3,7" and add "3" and "7" to lstId.
    ''' </summary>
    Private Sub GetList(ByVal lst As DevExpress.XtraEditors.ListBoxControl, ByRef strId As String, ByRef lstId As List(Of String))
        For i As Integer = 0 To lst.SelectedItems.Count - 1
            strId += lst.SelectedItems(i).ToString.Substring(0, InStr(lst.SelectedItems(i).ToString(), " | ") - 1) & ","
            lstId.Add(lst.SelectedItems(i).ToString.Substring(0, InStr(lst.SelectedItems(i).ToString(), " | ") - 1))
        Next i
        ' Drops the trailing comma; with no selection and an empty strId, nothing is changed.
        If strId.Length > 0 Then strId = strId.Substring(0, strId.Length - 1)
    End Sub

End Class
End Namespace
