' Turns the user's picks in the assignment and maintenance list boxes into comma-separated value
' lists and two SQL WHERE clauses, and refills the assignment municipality and postal-code lists
' from the database. Both ComprobarSeleccion methods overwrite the same sqlWhereAsigOrMant and
' sqlWhereAsigOrMantAll fields, so whichever ran last decides the filter. The two fill methods
' read varAsigProvincia and varAsigMunicipio as last set by ComprobarSeleccionAsignacion and query
' through WebDs.MyReader. Every value is concatenated straight into SQL text.
Imports PELRAVEL_Base
Imports APP_Launcher.Simmix_Declaraciones

Partial Public Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

#Region "DECLARACIONES"

#End Region


#Region "CARGAR DATOS"

#Region "CARGAR DATOS ASIGNACION"

    ''' <summary>
    ''' Lists the distinct postal codes for the selected provinces and municipalities.
    ''' RIGHT('0'+cast(...),5) left-pads to five characters, so 8001 becomes 08001, while 28001
    ''' becomes 028001 and is cut back to 28001.
    ''' </summary>
    Private Sub RellenarAsigCP()
        Dim strSQL As String
        Dim dsVarios As New DataSet

        Dev_lstAsigCPs.Items.Clear()

        strSQL = "SELECT DISTINCT RIGHT('0'+cast(CP_TERR AS varchar),5) AS CPOST " &
                 "FROM " & Declaraciones.UserInfo.tablaTerritorio & " " &
                 "WHERE idprov  IN (" & varAsigProvincia & ") AND NMUNI IN(" & varAsigMunicipio & ") " &
                 "ORDER BY CPOST"

        ' BeginUpdate and EndUpdate suspend redrawing while the rows are added one by one.
        Dev_lstAsigCPs.BeginUpdate()
        dsVarios = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If dsVarios.Tables("Table").Rows.Count > 0 Then
            For j As Integer = 0 To dsVarios.Tables("Table").Rows.Count - 1
                Dev_lstAsigCPs.Items.Add(dsVarios.Tables("Table").Rows(j)(0).ToString)
            Next
        End If
        Dev_lstAsigCPs.EndUpdate()
        ' Leaves the first item unselected after the refill.
        Dev_lstAsigCPs.SetSelected(0, False)
    End Sub

    ''' <summary>
    ''' Lists the distinct municipalities in the selected provinces whose name starts with the
    ''' filter text. The list is limited to the user's company and network id through the join of
    ''' idr_idp_redes_7 and red_redes_7.
    ''' </summary>
    Private Sub RellenarMunicipiosFiltro()
        Dim strSQL As String = ""
        Dim strSQL1 As String = ""
        Dim dsVarios As New DataSet

        Dev_lstAsigMunicipios.Items.Clear()
        ' The postal codes were derived from the old municipality list, so they are cleared as
        ' well.
        Dev_lstAsigCPs.Items.Clear()
        'sin filtro:
        strSQL = "SELECT distinct red.NMUNI " &
                 "FROM idr_idp_redes_7 idr_idp INNER JOIN red_redes_7 red ON idr_idp.IDPROV = red.IDPROV AND idr_idp.ID_RED = red.ID_RED "

        ' Single quotes in the filter are doubled and % is appended, giving a prefix match. For
        ' example, O'Do becomes LIKE 'O''Do%'.
        strSQL1 = "WHERE idr_idp.IDPROV In (" & varAsigProvincia & ") " &
                  "AND red.NMUNI LIKE '" & Replace(txtAsigFiltro.Text, "'", "''") & "%'  AND IDR_IDP.EMPRESA='" & Declaraciones.UserInfo.Red & "' AND IDR_IDP.EMPRESA=red.EMPRESA AND red.ID_RED=" & Declaraciones.UserInfo.idRed & "  AND idr_idp.ID_RED = red.ID_RED "

        strSQL = strSQL & strSQL1 & "ORDER BY red.NMUNI"
        dsVarios = WebDs.MyReader(strSQL, True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

        If dsVarios.Tables("Table").Rows.Count > 0 Then
            For j As Integer = 0 To dsVarios.Tables("Table").Rows.Count - 1
                Dev_lstAsigMunicipios.Items.Add(dsVarios.Tables("Table").Rows(j)(0).ToString)
            Next
        End If
        Dev_lstAsigMunicipios.SetSelected(0, False)

    End Sub

    ''' <summary>
    ''' Rebuilds the province, municipality and postal-code lists from the current selections.
    ''' sqlWhereAsigOrMant filters on every selected level. sqlWhereAsigOrMantAll skips
    ''' municipalities and always adds a postal-code condition when the code list has items.
    ''' </summary>
    Private Sub ComprobarSeleccionAsignacion()

        varAsigProvincia = ""
        varAsigMunicipio = ""
        varAsigCP = ""
        varAsigCPall = ""

        sqlWhereAsigOrMant = "WHERE RED.EMPRESA='" & Declaraciones.UserInfo.Red & "' AND "
        sqlWhereAsigOrMantAll = "WHERE RED.EMPRESA='" & Declaraciones.UserInfo.Red & "' AND "

        Dim h As Integer
        Dim strText As String

        h = 0
        While h <= (Dev_lstAsigProvincias.SelectedItems.Count - 1)

            ' Items read "code | text". InStr is 1-based, so subtracting 1 gives the prefix
            ' length: "28 | Madrid" gives InStr 3, and Substring(0, 2) returns "28". An item
            ' without " | " makes InStr return 0, and Substring then throws.
            strText = Dev_lstAsigProvincias.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstAsigProvincias.SelectedItems(h).ToString, " | ") - 1)

            ' Each code is prepended, so the list comes out in reverse selection order with a
            ' trailing comma. Picking 28 then 8 gives "8,28,", which becomes "8,28" after the trim
            ' below.
            varAsigProvincia = "" & strText & "," & varAsigProvincia

            h = h + 1
        End While

        If varAsigProvincia <> "" Then
            varAsigProvincia = varAsigProvincia.Substring(0, varAsigProvincia.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.IDPROV IN (" & varAsigProvincia & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.IDPROV IN (" & varAsigProvincia & ") AND "
        End If

        h = 0
        While h <= (Dev_lstAsigMunicipios.SelectedItems.Count - 1)
            ' Municipality names are text, so each one is quoted with its inner quotes doubled.
            ' For example, L'Eliana becomes 'L''Eliana'.
            varAsigMunicipio = "'" & Replace(Dev_lstAsigMunicipios.SelectedItems(h).ToString, "'", "''") & "'," & varAsigMunicipio
            h = h + 1
        End While

        If varAsigMunicipio <> "" Then
            varAsigMunicipio = varAsigMunicipio.Substring(0, varAsigMunicipio.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.NMUNI IN (" & varAsigMunicipio & ") AND "
        End If

        h = 0
        While h <= (Dev_lstAsigCPs.SelectedItems.Count - 1)
            ' Postal codes are added unquoted, in the same reversed order.
            varAsigCP = Dev_lstAsigCPs.SelectedItems(h).ToString & "," & varAsigCP
            h = h + 1
        End While

        If varAsigCP <> "" Then
            varAsigCP = varAsigCP.Substring(0, varAsigCP.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.CPOST IN (" & varAsigCP & ") AND "
        End If

        ' Collects every listed postal code, whether selected or not, for the All clause.
        h = 0
        While h <= (Dev_lstAsigCPs.Items.Count - 1)
            varAsigCPall = Dev_lstAsigCPs.Items.Item(h).ToString & "," & varAsigCPall
            h = h + 1
        End While

        If varAsigCPall <> "" Then
            varAsigCPall = varAsigCPall.Substring(0, varAsigCPall.Length - 1)
            ' Not binds tighter than And here. The selected codes are used only when some, but not
            ' all, are selected; with none or all selected, every listed code is used. With 5
            ' items, 2 selected uses the two; 0 or 5 selected uses all five.
            If Not Dev_lstAsigCPs.Items.Count = Dev_lstAsigCPs.SelectedItems.Count And Dev_lstAsigCPs.SelectedItems.Count <> 0 Then
                sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.CPOST IN (" & varAsigCP & ") AND "
            Else
                sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.CPOST IN (" & varAsigCPall & ") AND "
            End If
        End If

        ' Each condition ends in "AND ", and so does the starting text. Cutting the last four
        ' characters leaves a valid clause, even with nothing selected, when only the company
        ' condition remains.
        If sqlWhereAsigOrMant.Substring(sqlWhereAsigOrMant.Length - 4, 4) = "AND " Then sqlWhereAsigOrMant = sqlWhereAsigOrMant.Substring(0, sqlWhereAsigOrMant.Length - 4)
        If sqlWhereAsigOrMantAll.Substring(sqlWhereAsigOrMantAll.Length - 4, 4) = "AND " Then sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll.Substring(0, sqlWhereAsigOrMantAll.Length - 4)

    End Sub


#End Region

#Region "CARGAR DATOS MANTENIMIENTO"

    ''' <summary>
    ''' Applies the same pattern to six maintenance lists, adding identical conditions to both
    ''' clauses. The base text joins red to idr_idp on network and province and fixes the user's
    ''' network id. Any query using these clauses must therefore alias its tables as red and
    ''' idr_idp.
    ''' </summary>
    Private Sub ComprobarSeleccionMantenimiento()
        Dim strText As String

        varMantAM = ""
        varMantZona = ""
        varMantConcesion = ""
        varMantPv = ""
        varMantReg = ""
        varMantProvincia = ""

        sqlWhereAsigOrMant = "WHERE red.ID_RED = idr_idp.ID_RED AND red.idprov = idr_idp.idprov AND red.ID_RED=" & Declaraciones.UserInfo.idRed & " AND "
        sqlWhereAsigOrMantAll = "WHERE red.ID_RED = idr_idp.ID_RED AND red.idprov = idr_idp.idprov AND red.ID_RED=" & Declaraciones.UserInfo.idRed & " AND "

        Dim h As Integer

        h = 0
        While h <= (Dev_lstMantAM.SelectedItems.Count - 1)

            ' Takes the code before " | ", as in the assignment lists. Items lacking the separator
            ' throw here.
            strText = Dev_lstMantAM.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstMantAM.SelectedItems(h).ToString, " | ") - 1)

            varMantAM = "" & strText & "," & varMantAM


            h = h + 1
        End While

        If varMantAM <> "" Then
            varMantAM = varMantAM.Substring(0, varMantAM.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.IDARMA IN (" & varMantAM & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.IDARMA IN (" & varMantAM & ") AND "
        End If


        h = 0
        While h <= (Dev_lstMantZonas.SelectedItems.Count - 1)

            strText = Dev_lstMantZonas.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstMantZonas.SelectedItems(h).ToString, " | ") - 1)

            varMantZona = "" & strText & "," & varMantZona


            h = h + 1
        End While

        If varMantZona <> "" Then
            varMantZona = varMantZona.Substring(0, varMantZona.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.IDZONA IN (" & varMantZona & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.IDZONA IN (" & varMantZona & ") AND "
        End If

        h = 0
        While h <= (Dev_lstMantConcesiones.SelectedItems.Count - 1)

            strText = Dev_lstMantConcesiones.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstMantConcesiones.SelectedItems(h).ToString, " | ") - 1)

            varMantConcesion = "" & strText & "," & varMantConcesion


            h = h + 1
        End While

        If varMantConcesion <> "" Then
            varMantConcesion = varMantConcesion.Substring(0, varMantConcesion.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.IDCONCESION IN (" & varMantConcesion & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.IDCONCESION IN (" & varMantConcesion & ") AND "
        End If

        h = 0
        While h <= (Dev_lstMantPV.SelectedItems.Count - 1)

            strText = Dev_lstMantPV.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstMantPV.SelectedItems(h).ToString, " | ") - 1)

            varMantPv = "" & strText & "," & varMantPv


            h = h + 1
        End While

        If varMantPv <> "" Then
            varMantPv = varMantPv.Substring(0, varMantPv.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.IDPV IN (" & varMantPv & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.IDPV IN (" & varMantPv & ") AND "
        End If

        h = 0
        While h <= (Dev_lstMantRegiones.SelectedItems.Count - 1)

            strText = Dev_lstMantRegiones.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstMantRegiones.SelectedItems(h).ToString, " | ") - 1)

            varMantReg = "" & strText & "," & varMantReg


            h = h + 1
        End While

        If varMantReg <> "" Then
            varMantReg = varMantReg.Substring(0, varMantReg.Length - 1)
            ' Regions are filtered on the idr_idp table rather than red.
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " IDR_IDP.IDREGION IN (" & varMantReg & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " IDR_IDP.IDREGION IN (" & varMantReg & ") AND "
        End If

        h = 0
        While h <= (Dev_lstMantProvincias.SelectedItems.Count - 1)

            strText = Dev_lstMantProvincias.SelectedItems(h).ToString.Substring(0, InStr(Dev_lstMantProvincias.SelectedItems(h).ToString, " | ") - 1)

            varMantProvincia = "" & strText & "," & varMantProvincia


            h = h + 1
        End While

        If varMantProvincia <> "" Then
            varMantProvincia = varMantProvincia.Substring(0, varMantProvincia.Length - 1)
            sqlWhereAsigOrMant = sqlWhereAsigOrMant & " RED.IDPROV IN (" & varMantProvincia & ") AND "
            sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll & " RED.IDPROV IN (" & varMantProvincia & ") AND "
        End If


        ' Drops the trailing "AND ". The base text always ends with one, so the clause stays well
        ' formed when no list has a selection.
        If sqlWhereAsigOrMant.Substring(sqlWhereAsigOrMant.Length - 4, 4) = "AND " Then sqlWhereAsigOrMant = sqlWhereAsigOrMant.Substring(0, sqlWhereAsigOrMant.Length - 4)
        If sqlWhereAsigOrMantAll.Substring(sqlWhereAsigOrMantAll.Length - 4, 4) = "AND " Then sqlWhereAsigOrMantAll = sqlWhereAsigOrMantAll.Substring(0, sqlWhereAsigOrMantAll.Length - 4)

    End Sub

#End Region

#End Region

End Class
