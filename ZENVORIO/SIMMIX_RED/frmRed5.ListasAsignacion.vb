Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base
Imports ZENVORIO.Declaraciones
Imports ZENVORIO._XtraBase
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Repository
Imports Instalador.Instalaciones
Imports DevExpress.XtraMap
Imports DevExpress.Data.Filtering
Imports DevExpress.Office.Utils
Imports DevExpress.Map
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports ZENVORIO.SIMMIX_RED

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs after the user clicks in the municipality list. ComprobarSeleccionAsignacion is called
    ''' twice on purpose. The first call sets varAsigProvincia and varAsigMunicipio, which
    ''' RellenarAsigCP needs for its IN lists. The second call runs after the postal-code list is
    ''' refilled, so varAsigCPall and sqlWhereAsigOrMant match the new list before the grid is
    ''' filled.
    ''' </summary>
    Private Sub Dev_lstAsigMunicipios_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigMunicipios.MouseUp

        ' Pending window messages run first, so the click has finished changing the selection and
        ' repainting before SelectedItems is read.
        System.Windows.Forms.Application.DoEvents()
        If sender IsNot Nothing Then sender.Refresh()

        If Dev_lstAsigMunicipios.SelectedItems.Count > 0 Then

            ComprobarSeleccionAsignacion()

            ' A Nothing sender skips the reload, so the postal-code list and the filter box keep
            ' their current state and only the grid is rebuilt.
            If sender IsNot Nothing Then

                ' The postal codes belong to the old municipality choice, so they are cleared and
                ' the filter box is reset before RellenarAsigCP reloads them.
                Dev_lstAsigCPs.Items.Clear()
                txtAsigFiltro.Text = ""
                txtAsigFiltro.Enabled = True
                RellenarAsigCP()
            End If


            ComprobarSeleccionAsignacion()
            ' The municipality handler passes True here; the postal-code handler passes False.
            RellenarGridAsignacion(True)

        Else
            ' With no municipality selected, the filter box is disabled and the postal-code list
            ' is emptied. The grid is bound to an empty DataSet with its columns removed, so no
            ' stale rows remain.
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = False
            Dev_lstAsigCPs.Items.Clear()

            grdAsignacion.DataSource = New DataSet
            gvAsignacion.Columns.Clear()
            gvAsignacion.ViewCaption = " "
        End If
    End Sub

    Private Sub Dev_lstAsigCPs_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigCPs.MouseUp

        System.Windows.Forms.Application.DoEvents()
        sender.Refresh()

        ' If the click leaves no postal code selected, nothing happens and the grid keeps its
        ' previous rows.
        If Dev_lstAsigCPs.SelectedItems.Count > 0 Then
            ComprobarSeleccionAsignacion()
            RellenarGridAsignacion(False)
        End If
    End Sub

    ''' <summary>
    ''' Loads only the provinces listed for the current user, product and database. Each item has
    ''' the form "code | name", and the " | " separator is what the selection methods split on.
    ''' </summary>
    Private Sub RellenarProvinciasAsignacion()
        Dev_lstAsigProvincias.Items.Clear()
        'Carga Provincias

        Dim varQuery As String
        ' RIGHT('0'+cast(...),2) pads the code to two digits. For example, 8 becomes "08", and 28
        ' gives "028", which is cut back to "28".
        varQuery = "SELECT RIGHT('0'+cast(IDPROV AS varchar),2),PROVINCIA " & _
                   "FROM administracionOnline.dbo.usrProvinciasOnline " & _
                   " WHERE IdUser='" & EscaparSql(UserInfo.IdUser) & "' " & _
                   " and  PassUser='" & EscaparSql(UserInfo.PassUser) & "' " & _
                   " and  Product='" & UserInfo.Product & "' " & _
                   " and  BbDd='" & UserInfo.DataBase & "' ORDER BY PROVINCIA "


        Dim dsProvincias As New DataSet
        dsProvincias = PELRAVEL_Base.WebDs.MyReader(varQuery, True, "YOUR_READER_KEY", "Table", UserInfo.DataBase)
        ' If the reader returns no rows, the province list simply stays empty.
        If dsProvincias.Tables("Table").Rows.Count > 0 Then
            For x As Integer = 0 To dsProvincias.Tables("Table").Rows.Count - 1
                Dev_lstAsigProvincias.Items.Add(dsProvincias.Tables("Table").Rows(x).Item(0).ToString & " | " & dsProvincias.Tables("Table").Rows(x).Item(1).ToString)
            Next
        End If

        'Limpiamos las listas siguientes
        Dev_lstMantProvincias.Items.Clear()
        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        Dev_lstAsigProvincias.SetSelected(0, False)
    End Sub

    ''' <summary>
    ''' Relies on varAsigProvincia having been set by ComprobarSeleccionAsignacion. When it is
    ''' empty, the lists are only deselected, not emptied, and focus moves to the filter box.
    ''' </summary>
    Private Sub RellenarAsigMunicipios()
        If varAsigProvincia = "" Then
            Dev_lstAsigMunicipios.UnSelectAll()
            Dev_lstAsigCPs.UnSelectAll()
            txtAsigFiltro.Text = ""
            txtAsigFiltro.Enabled = True
            txtAsigFiltro.Focus()
            Exit Sub
        End If

        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()

        Dim dsMunicipios As New DataSet
        ' varAsigProvincia is a comma-separated code list such as "28,08" and is placed unquoted
        ' inside IN. DISTINCT collapses the many postal-code rows of one municipality into a
        ' single name.
        Dim varQuery As String = "SELECT DISTINCT NMUNI " & _
                                 "FROM administracionOnline.dbo.territorio_7 " & _
                                 "WHERE idprov IN (" & varAsigProvincia & ") ORDER BY NMUNI"

        'Iniciar Actualizacion del listbox. 
        Me.Dev_lstAsigMunicipios.BeginUpdate()
        ' The fill is wrapped in BeginUpdate/EndUpdate, so the list repaints once instead of once
        ' per item.
        dsMunicipios = PELRAVEL_Base.WebDs.MyReader(varQuery, True, "YOUR_READER_KEY", "Table", UserInfo.DataBase)
        If dsMunicipios.Tables("Table").Rows.Count > 0 Then
            For x As Integer = 0 To dsMunicipios.Tables("Table").Rows.Count - 1
                Dev_lstAsigMunicipios.Items.Add(dsMunicipios.Tables("Table").Rows(x).Item(0).ToString)
            Next
        End If

        'Finalizamos la actualizacion del listbox
        Me.Dev_lstAsigMunicipios.EndUpdate()

        Dev_lstAsigMunicipios.SetSelected(0, False)

        ' The filter box is cleared, enabled and focused, so the user can narrow the freshly
        ' loaded municipalities by typing.
        txtAsigFiltro.Text = ""
        txtAsigFiltro.Enabled = True
        txtAsigFiltro.Focus()
    End Sub

    ''' <summary>
    ''' Lists the postal codes of the selected provinces and municipalities. It uses the quoted name
    ''' list in varAsigMunicipio and the code list in varAsigProvincia, which
    ''' ComprobarSeleccionAsignacion must have filled beforehand.
    ''' </summary>
    Private Sub RellenarAsigCP()
        Dev_lstAsigCPs.Items.Clear()

        Dim dsCP As New DataSet
        ' Codes are padded to five digits, so 8001 is shown as "08001". DISTINCT removes the
        ' duplicates that come from several territory rows per code.
        Dim varQuery As String = "SELECT DISTINCT RIGHT('0'+cast(CPOST AS varchar),5) AS CPOST " & _
                                 "FROM administracionOnline.dbo.territorio_7 " & _
                                 "WHERE idprov  IN (" & varAsigProvincia & ") AND NMUNI IN(" & varAsigMunicipio & ") " & _
                                 "ORDER BY CPOST"

        Me.Dev_lstAsigCPs.BeginUpdate()
        dsCP = PELRAVEL_Base.WebDs.MyReader(varQuery, True, "YOUR_READER_KEY", "Table", UserInfo.DataBase)
        If dsCP.Tables("Table").Rows.Count > 0 Then
            For x As Integer = 0 To dsCP.Tables("Table").Rows.Count - 1
                Dev_lstAsigCPs.Items.Add(dsCP.Tables("Table").Rows(x).Item(0).ToString)
            Next
        End If
        Me.Dev_lstAsigCPs.EndUpdate()

        Dev_lstAsigCPs.SetSelected(0, False)
    End Sub

    ''' <summary>
    ''' Rebuilds the municipality list from the network tables rather than the territory table. It
    ''' keeps only names that start with the filter text and that belong to the user's company (Red)
    ''' and IDUNICO within the selected provinces.
    ''' </summary>
    Private Sub RellenarMunicipiosFiltro()

        Dim varQuery As String = String.Empty
        Dim varWhere As String = String.Empty

        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()

        varQuery = "SELECT distinct red.NMUNI FROM idr_idp_7 idr_idp INNER JOIN red_7  red ON idr_idp.IDPROV = red.IDPROV AND idr_idp.IDUNICO = red.IDUNICO "


        ' Apostrophes in the filter text are doubled and a % is appended, so typing "SAN" matches
        ' every name starting with "SAN" as a prefix match.
        varWhere = "WHERE idr_idp.IDPROV In (" & varAsigProvincia & ") " & _
                   "AND red.NMUNI LIKE '" & Replace(txtAsigFiltro.Text, "'", "''") & "%' " & _
                   " AND IDR_IDP.EMPRESA='" & UserInfo.Red & "' " & _
                   "AND IDR_IDP.EMPRESA=red.EMPRESA" & " " & _
                   "AND red.IDUNICO='" & UserInfo.IdUnico & "' " & _
                   " AND idr_idp.IDUNICO = red.IDUNICO "

        ' varWhere ends with a space, so ORDER BY joins onto it correctly.
        varQuery &= varWhere & "ORDER BY red.NMUNI"

        Dim dsMun As New DataSet
        dsMun = PELRAVEL_Base.WebDs.MyReader(varQuery, True, "YOUR_READER_KEY", "Table", UserInfo.DataBase)
        If dsMun.Tables("Table").Rows.Count > 0 Then
            For x As Integer = 0 To dsMun.Tables("Table").Rows.Count - 1
                Dev_lstAsigMunicipios.Items.Add(dsMun.Tables("Table").Rows(x).Item(0).ToString)
            Next
        End If

        Dev_lstAsigMunicipios.SetSelected(0, False)
    End Sub

    ''' <summary>
    ''' Rebuilds the shared fields varAsigProvincia, varAsigMunicipio, varAsigCP, varAsigCPall and
    ''' sqlWhereAsigOrMant from the current list selections. Other methods and the delete handler
    ''' read these fields, so this method must run before any of them.
    ''' </summary>
    Private Sub ComprobarSeleccionAsignacion()
        Dim varSeparador As String

        'Inicializacion
        varAsigProvincia = String.Empty
        varAsigMunicipio = String.Empty
        varAsigCP = String.Empty
        varAsigCPall = String.Empty
        ' The base filter always restricts to the user's company and IDUNICO. Each clause added
        ' later ends with "AND ", and the final trim removes the last one.
        sqlWhereAsigOrMant = "WHERE red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' AND"

        Dim x As Integer

        For x = 0 To Dev_lstAsigProvincias.SelectedItems.Count - 1
            ' InStr is 1-based, so InStr(...) - 1 is the length of the code before " | ". For "08
            ' | Barcelona", InStr returns 3 and Substring(0, 2) gives "08".
            varSeparador = Dev_lstAsigProvincias.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstAsigProvincias.SelectedItems(x).ToString, " | ") - 1)
            ' Each code is prepended, so the list comes out in reverse order with a trailing
            ' comma. Selecting "08" then "28" gives "28,08," and the next step trims it to
            ' "28,08".
            varAsigProvincia = varSeparador & "," & varAsigProvincia
        Next

        If varAsigProvincia <> "" Then
            varAsigProvincia = varAsigProvincia.Substring(0, varAsigProvincia.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDPROV IN (" & varAsigProvincia & ") AND "
        End If

        For x = 0 To Dev_lstAsigMunicipios.SelectedItems.Count - 1
            ' Municipality names are quoted and their apostrophes doubled. A name such as
            ' L'Hospitalet becomes 'L''Hospitalet' inside the IN list.
            varAsigMunicipio = "'" & Replace(Dev_lstAsigMunicipios.SelectedItems(x).ToString, "'", "''") & "'," & varAsigMunicipio
        Next

        If varAsigMunicipio <> "" Then
            varAsigMunicipio = varAsigMunicipio.Substring(0, varAsigMunicipio.Length - 1)
            sqlWhereAsigOrMant &= " red_7.NMUNI IN (" & varAsigMunicipio & ") AND "
        End If

        For x = 0 To Dev_lstAsigCPs.SelectedItems.Count - 1
            ' Postal codes go into the IN list unquoted, in the same reversed, comma-joined form
            ' as the provinces.
            varAsigCP = Dev_lstAsigCPs.SelectedItems(x).ToString & "," & varAsigCP
        Next

        If varAsigCP <> "" Then
            varAsigCP = varAsigCP.Substring(0, varAsigCP.Length - 1)
            sqlWhereAsigOrMant &= " red_7.CPOST IN (" & varAsigCP & ") AND "
        End If

        ' varAsigCPall collects every postal code in the list, whether or not it is selected.
        For x = 0 To Dev_lstAsigCPs.Items.Count - 1
            varAsigCPall = Dev_lstAsigCPs.Items(x).ToString & "," & varAsigCPall
        Next

        If varAsigCPall <> "" Then
            varAsigCPall = varAsigCPall.Substring(0, varAsigCPall.Length - 1)

            If Dev_lstAsigCPs.Items.Count <> Dev_lstAsigCPs.SelectedItems.Count And Dev_lstAsigCPs.SelectedItems.Count <> 0 Then

            End If
        End If

        ' This removes the last four characters only when they are exactly "AND " with a trailing
        ' space, which is the form each appended clause uses.
        If sqlWhereAsigOrMant.Substring(sqlWhereAsigOrMant.Length - 4, 4) = "AND " Then
            sqlWhereAsigOrMant = sqlWhereAsigOrMant.Substring(0, sqlWhereAsigOrMant.Length - 4)
        End If

    End Sub

    ''' <summary>
    ''' Builds sqlWhereAsigOrMant from the maintenance lists (regions, area managers, zones,
    ''' concessions, points of sale, provinces). It also fills the varMant* code lists using the
    ''' same "code | name" parsing and reversed comma-join as the assignment method.
    ''' </summary>
    Private Sub ComprobarSeleccionMantenimiento()
        Dim varSeparador As String

        'Inicializacion
        varMantAM = String.Empty
        varMantZona = String.Empty
        varMantConcesion = String.Empty
        varMantPV = String.Empty
        varMantReg = String.Empty
        varMantProvincia = String.Empty

        Dim x As Integer

        For x = 0 To Dev_lstMantRegiones.SelectedItems.Count - 1
            varSeparador = Dev_lstMantRegiones.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantRegiones.SelectedItems(x).ToString, " | ") - 1)
            varMantReg = varSeparador & "," & varMantReg
        Next

        If varMantReg <> "" Then
            varMantReg = varMantReg.Substring(0, varMantReg.Length - 1)
            ' A region filter needs idr_idp, so the base clause adds the join conditions to red_7.
            ' The uppercase "IDR_IDP.IDREGION" text is what the delete handler's case-sensitive
            ' IndexOf("IDR_IDP") detects.
            sqlWhereAsigOrMant = "WHERE red_7.IDUNICO = idr_idp.IDUNICO AND red_7.idprov = idr_idp.idprov AND red_7.IDUNICO='" & UserInfo.IdUnico & "' AND red_7.EMPRESA='" & UserInfo.Red & "' AND "
            sqlWhereAsigOrMant &= " IDR_IDP.IDREGION IN (" & varMantReg & ") AND "
        Else
            ' Without regions, the base clause already ends in "AND ", so the trim at the end
            ' always applies when no other list is selected.
            sqlWhereAsigOrMant = "WHERE red_7.IDUNICO='" & UserInfo.IdUnico & "' AND red_7.EMPRESA='" & UserInfo.Red & "' AND "
        End If

        For x = 0 To Dev_lstMantAM.SelectedItems.Count - 1
            varSeparador = Dev_lstMantAM.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantAM.SelectedItems(x).ToString, " | ") - 1)
            varMantAM = varSeparador & "," & varMantAM
        Next

        If varMantAM <> "" Then
            varMantAM = varMantAM.Substring(0, varMantAM.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDARMA IN (" & varMantAM & ") AND "
        End If

        For x = 0 To Dev_lstMantZonas.SelectedItems.Count - 1
            varSeparador = Dev_lstMantZonas.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantZonas.SelectedItems(x).ToString, " | ") - 1)
            varMantZona = varSeparador & "," & varMantZona
        Next

        If varMantZona <> "" Then
            varMantZona = varMantZona.Substring(0, varMantZona.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDZONA IN (" & varMantZona & ") AND "
        End If

        For x = 0 To Dev_lstMantConcesiones.SelectedItems.Count - 1
            varSeparador = Dev_lstMantConcesiones.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantConcesiones.SelectedItems(x).ToString, " | ") - 1)
            varMantConcesion = varSeparador & "," & varMantConcesion
        Next

        If varMantConcesion <> "" Then
            varMantConcesion = varMantConcesion.Substring(0, varMantConcesion.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDCONCESION IN (" & varMantConcesion & ") AND "
        End If

        For x = 0 To Dev_lstMantPV.SelectedItems.Count - 1
            varSeparador = Dev_lstMantPV.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantPV.SelectedItems(x).ToString, " | ") - 1)
            varMantPV = varSeparador & "," & varMantPV
        Next

        If varMantPV <> "" Then
            varMantPV = varMantPV.Substring(0, varMantPV.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDPV IN (" & varMantPV & ") AND "
        End If

        For x = 0 To Dev_lstMantProvincias.SelectedItems.Count - 1
            varSeparador = Dev_lstMantProvincias.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantProvincias.SelectedItems(x).ToString, " | ") - 1)
            varMantProvincia = varSeparador & "," & varMantProvincia
        Next

        If varMantProvincia <> "" Then
            varMantProvincia = varMantProvincia.Substring(0, varMantProvincia.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDPROV IN (" & varMantProvincia & ") AND "
        End If

        If sqlWhereAsigOrMant.Substring(sqlWhereAsigOrMant.Length - 4, 4) = "AND " Then
            sqlWhereAsigOrMant = sqlWhereAsigOrMant.Substring(0, sqlWhereAsigOrMant.Length - 4)
        End If
    End Sub

    ''' <summary>
    ''' Unlike ComprobarSeleccionMantenimiento, this method neither resets nor trims
    ''' sqlWhereAsigOrMant. It also reads no region or province list, although it clears those
    ''' fields. It only appends area-manager, zone, concession and point-of-sale clauses, each
    ''' ending in "AND ", so the caller must supply the base WHERE and handle the trailing "AND ".
    ''' </summary>
    Private Sub ComprobarSeleccionAsignacionZonaConcesion()
        Dim varSeparador As String

        'Inicializacion
        varMantAM = String.Empty
        varMantZona = String.Empty
        varMantConcesion = String.Empty
        varMantPV = String.Empty
        varMantReg = String.Empty
        varMantProvincia = String.Empty

        Dim x As Integer

        For x = 0 To Dev_lstMantAM.SelectedItems.Count - 1
            varSeparador = Dev_lstMantAM.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantAM.SelectedItems(x).ToString, " | ") - 1)
            varMantAM = varSeparador & "," & varMantAM
        Next

        If varMantAM <> "" Then
            varMantAM = varMantAM.Substring(0, varMantAM.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDARMA IN (" & varMantAM & ") AND "
        End If

        For x = 0 To Dev_lstMantZonas.SelectedItems.Count - 1
            varSeparador = Dev_lstMantZonas.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantZonas.SelectedItems(x).ToString, " | ") - 1)
            varMantZona = varSeparador & "," & varMantZona
        Next

        If varMantZona <> "" Then
            varMantZona = varMantZona.Substring(0, varMantZona.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDZONA IN (" & varMantZona & ") AND "
        End If

        For x = 0 To Dev_lstMantConcesiones.SelectedItems.Count - 1
            varSeparador = Dev_lstMantConcesiones.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantConcesiones.SelectedItems(x).ToString, " | ") - 1)
            varMantConcesion = varSeparador & "," & varMantConcesion
        Next

        If varMantConcesion <> "" Then
            varMantConcesion = varMantConcesion.Substring(0, varMantConcesion.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDCONCESION IN (" & varMantConcesion & ") AND "
        End If

        For x = 0 To Dev_lstMantPV.SelectedItems.Count - 1
            varSeparador = Dev_lstMantPV.SelectedItems(x).ToString.Substring(0, InStr(Dev_lstMantPV.SelectedItems(x).ToString, " | ") - 1)
            varMantPV = varSeparador & "," & varMantPV
        Next

        If varMantPV <> "" Then
            varMantPV = varMantPV.Substring(0, varMantPV.Length - 1)
            sqlWhereAsigOrMant &= " red_7.IDPV IN (" & varMantPV & ") AND "
        End If

    End Sub
End Class
End Namespace
