Imports ZENVORIO.SIMMIX_MAPAS
Imports ZENVORIO.SIMMIX_FICHAS
Imports ZENVORIO.SIMMIX_CLASES
Imports ZENVORIO.SIMMIX_GLOBAL
Imports PELRAVEL_Base.WebDs
Imports ZENVORIO.SIMMIX_INPUT
Imports System.Reflection.Emit
Imports System.ComponentModel.Design
Imports PELRAVEL.MapasCore
Imports System.Data.SqlClient
Imports Nevron.Pdf.Packaging
Imports ZENVORIO.simControles
Imports DevExpress.XtraEditors
Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Deletes the selected region and its province links after a Yes answer, then rebuilds every
    ''' maintenance list and empties both grids. Choosing No returns before the wait cursor is set,
    ''' so nothing is changed or reloaded.
    ''' </summary>
    Private Sub regBorrar_ItemClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles regBorrar.ElementClick
        If Dev_lstMantRegiones.SelectedItems.Count <> 1 Then
            XtraMessageBox.Show("Debe seleccionar una única region que quiere editar.", "Simmix", MessageBoxButtons.OK)
            Return
        End If
        ' The list item is "code | name", so the code is the text before " | ". InStr is 1-based,
        ' so InStr - 1 is the length of that code.
        Dim IdRegion As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
        ' The name starts three characters after the 0-based start of " | ", which is InStr + 2.
        ' For "01 | Norte", InStr gives 3, the start is 5 and the length is 10 - 3 - 2 = 5, giving
        ' "Norte".
        Dim NombreRegion As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 2)
        ' Region 0 cannot be deleted. The code is a string compared with a number, so VB converts
        ' it first, and "00" matches as well.
        If IdRegion = 0 Then
            XtraMessageBox.Show("No se pueden agregar provincias a la Región " & Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, "Simmix", MessageBoxButtons.OK)
            Return
        End If
        ' The label shows this client time, while ULTIMA_MOD takes getdate() on the database
        ' server.
        Dim myFechaMod As Date = Now()
        If XtraMessageBox.Show("Esta acción borrará la Región: " & IdRegion & ",¿Está seguro que quiere continuar?", "Borrar la Region: " & NombreRegion, MessageBoxButtons.YesNo) = vbYes Then
            ' A single batch removes the region row, every idr_idp_7 link for that region, and
            ' stamps the maintenance date. The region's provinces are left without a region.
            MyReader("DELETE FROM region_7 WHERE IDREGION=" & IdRegion & " AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "' " & "DELETE FROM idr_idp_7 WHERE IDREGION=" & IdRegion & " AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "' " & "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

        Else
            Return
        End If
        Cursor.Current = Cursors.WaitCursor

        ' The rebuild starts from the managers, and that step also empties the zone, concession
        ' and sales point lists. The user must therefore reselect after the delete.
        RellenarAreasManager()
        RellenarRegiones()
        RellenarProvinciasAsignacion()

        Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = ""
        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        txtAsigFiltro.Text = ""
        ' Both grids are bound to an empty DataSet and their columns removed, so no rows from
        ' before the delete stay on screen.
        Dim myDs As New DataSet
        grdMantenimiento.DataSource = myDs
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "
        grdAsignacion.DataSource = myDs
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        lblDatoLastMod.Text = myFechaMod.ToShortDateString & " " & myFechaMod.ToShortTimeString
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Discards the form. LimpiarRegion reloads the full province list with nothing selected, and
    ''' the tree lists that were disabled while the form was open are enabled again.
    ''' </summary>
    Private Sub btnMantRegCancelar_Click(sender As Object, e As EventArgs) Handles btnMantRegCancelar.Click
        LimpiarRegion()

        grdMantenimiento.DataSource = New DataSet
        gvMantenimiento.ViewCaption = " "

        Dev_lstMantZonas.Enabled = True
        Dev_lstMantConcesiones.Enabled = True
        Dev_lstMantPV.Enabled = True
        Dev_lstMantRegiones.Enabled = True
        Dev_lstMantProvincias.Enabled = True
        GC_Regiones.Visible = False
        grdMantenimiento.Visible = True
        ' The selection check runs before the grid refresh, because the grid shows data for
        ' whatever remains selected in the lists.
        ComprobarSeleccionMantenimiento()
        RefrescarGridMantenimiento()

    End Sub
    ''' <summary>
    ''' Saves the region form. On insert it adds a region row plus one province link per selected
    ''' province. On edit it deletes the stored region and its links and writes them again from the
    ''' form.
    ''' </summary>
    Private Sub btnMantRegAceptar_Click(sender As Object, e As EventArgs) Handles btnMantRegAceptar.Click
        If txtMantRegN.Text = "" Or txtMantRegNombre.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If Not (IsNumeric(txtMantRegN.Text)) Then
            XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Apostrophes in the name become commas, so the name can sit inside the single-quoted
        ' literal of the INSERT statements below.
        txtMantRegNombre.Text = Replace(txtMantRegNombre.Text, "'", ",")
        ' The duplicate check looks at the number within the current EMPRESA and IDUNICO, and it
        ' runs only on insert.
        If accionGrupo = constAccionInsertar Then
            '///////////////////INSERTAR/////////////////////'
            Dim cadena = "select * from region_7 where IdRegion=" & txtMantRegN.Text & " AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'"
            Dim Ds As New DataSet
            Ds = MyReader(cadena, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If Ds.Tables("Table").Rows.Count > 0 Then
                XtraMessageBox.Show("Ya existe en Nº:" & txtMantRegN.Text & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                Exit Sub
            End If
            ' With no column list, the values fill the table's columns in order: IDUNICO, EMPRESA,
            ' the number, then the name.
            MyReader("INSERT INTO region_7 VALUES (" & "'" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantRegN.Text.Trim & ",'" & txtMantRegNombre.Text.Trim & "'" & ")", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            Dim A As Integer
            ' The loop writes one idr_idp_7 row for each selected item of
            ' Dev_lstMantRegProvincias. With no province selected, the region is saved without
            ' links.
            For A = 0 To Dev_lstMantRegProvincias.SelectedItems.Count - 1
                ' CInt drops the padding, so the item "03 | ..." is stored as province 3.
                Dim CodProv As Integer = CInt(Dev_lstMantRegProvincias.SelectedItems(A).ToString.Substring(0, InStr(Dev_lstMantRegProvincias.SelectedItems(A).ToString, " | ") - 1))
                MyReader("INSERT INTO idr_idp_7 VALUES(" & "'" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantRegN.Text.Trim & "," & CodProv & ")", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            Next
        End If
        If accionGrupo = constAccionEditar Then
            ' This is the number stored before editing, taken from the list selection. Deleting by
            ' it lets the user change txtMantRegN, because the rows are written back under the new
            ' number.
            Dim IdRegion As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
            ' The edit deletes and reinserts rather than updating, so the link set ends up exactly
            ' equal to the provinces selected now.
            MyReader("DELETE FROM region_7 WHERE IDREGION=" & IdRegion & " AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "' " & "DELETE FROM idr_idp_7 WHERE IDREGION=" & IdRegion & " AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

            MyReader("INSERT INTO region_7 VALUES (" & "'" & UserInfo.IdUnico & "','" & UserInfo.Red & "'," & txtMantRegN.Text.Trim & ",'" & txtMantRegNombre.Text.Trim & "'" & ")", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            Dim A As Integer
            For A = 0 To Dev_lstMantRegProvincias.SelectedItems.Count - 1
                Dim CodProv As Integer = CInt(Dev_lstMantRegProvincias.SelectedItems(A).ToString.Substring(0, InStr(Dev_lstMantRegProvincias.SelectedItems(A).ToString, " | ") - 1))
                MyReader("INSERT INTO idr_idp_7 VALUES(" & "'" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantRegN.Text.Trim & "," & CodProv & ")", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            Next
        End If
        Dim myFechaMod As Date = Now()
        MyReader("Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        OcultarGruposMantenimiento()

        RellenarAreasManager()
        RellenarRegiones()
        RellenarProvinciasAsignacion()

        Dev_lstMantProvincias.Items.Clear()
        GCMantProvincias.Text = ""
        Dev_lstAsigMunicipios.Items.Clear()
        Dev_lstAsigCPs.Items.Clear()
        txtAsigFiltro.Text = ""

        HabilitarControles(constTabMANTENIMIENTO, True)
        Dim myDs As New DataSet
        grdMantenimiento.DataSource = myDs
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "
        grdAsignacion.DataSource = myDs
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "
        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        lblDatoLastMod.Text = myFechaMod.ToShortDateString & " " & myFechaMod.ToShortTimeString
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Empties the number and name, then reloads every province available to the user, with none
    ''' selected.
    ''' </summary>
    Private Sub LimpiarRegion()
        txtMantRegN.Text = ""
        txtMantRegNombre.Text = ""
        CargarProvinciasRegion("")

    End Sub
    ''' <summary>
    ''' Fills the form from the selected region. LimpiarRegion must run first, because
    ''' CargarProvinciasRegion with an id only marks items that are already in the list.
    ''' </summary>
    Private Sub CargarRegion()
        LimpiarRegion()
        Dim IdRegion As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
        ' P1 is the 0-based start of the name and P2 its length, the same arithmetic as in the
        ' delete handler.
        Dim P1 As Integer = InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2
        Dim P2 As Integer = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - P1
        Dim NombreRegion As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(P1, P2)
        GC_Regiones.Text = "Region: " & IdRegion
        txtMantRegN.Text = IdRegion
        txtMantRegNombre.Text = NombreRegion
        CargarProvinciasRegion(IdRegion)
    End Sub
    ''' <summary>
    ''' With no id, the province list is rebuilt from the provinces allowed for the user, product
    ''' and database, each as a two-digit code with its name. With an id, the region's linked
    ''' provinces are looked up and their list items are selected, without clearing the list.
    ''' </summary>
    Private Sub CargarProvinciasRegion(Optional IdRegion As String = "")

        Dim Cadena As String
        If IdRegion = "" Then
            ' RIGHT('0'+code, 2) pads to two digits, so province 3 becomes '03', matching the
            ' padded codes used elsewhere.
            Cadena = "Select RIGHT('0'+cast(IdProv AS varchar),2) as IdProv,provincia from administracionOnline.dbo.usrProvinciasOnline  where iduser='" & EscaparSql(UserInfo.IdUser) & "'  and passuser='" & EscaparSql(UserInfo.PassUser) & "' and Product='" & UserInfo.Product & "' and BbDd='" & UserInfo.DataBase & "' order by provincia"
        Else
            Cadena = "SELECT PROVINCIA.IdProv, PROVINCIA.NPROV FROM (Select RIGHT('0'+cast(IdProv AS varchar),2) as IdProv,provincia as NPROV from administracionOnline.dbo.usrProvinciasOnline  where iduser='" & EscaparSql(UserInfo.IdUser) & "'  and passuser='" & EscaparSql(UserInfo.PassUser) & "' and Product='" & UserInfo.Product & "' and BbDd='" & UserInfo.DataBase & "') PROVINCIA " & " INNER JOIN idr_idp_7 idr_idp ON PROVINCIA.IDPROV=IDR_IDP.IDPROV WHERE  IDR_IDP.IDREGION =" & IdRegion & " AND EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'  ORDER BY PROVINCIA.NPROV"

        End If
        ' In MultiSimple mode each click toggles one item, so several provinces can be chosen
        ' without modifier keys.
        Dev_lstMantRegProvincias.SelectionMode = SelectionMode.MultiSimple
        Dim Ds As New DataSet
        If IdRegion = "" Then

            Dev_lstMantRegProvincias.Items.Clear()

            With Dev_lstMantRegProvincias
                Ds = MyReader(Cadena, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                If Ds.Tables("Table").Rows.Count > 0 Then
                    Dim n As Int32
                    For n = 0 To Ds.Tables("Table").Rows.Count - 1
                        .Items.Add(Ds.Tables("Table").Rows(n)(0).ToString & " | " & Ds.Tables("Table").Rows(n)(1).ToString)
                    Next
                End If
            End With

            If Dev_lstMantRegProvincias.ItemCount > 0 Then
                Dev_lstMantRegProvincias.SetSelected(0, False)
            End If
        Else

            Ds = MyReader(Cadena, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If Ds.Tables("Table").Rows.Count > 0 Then
                Dim n As Int32
                For n = 0 To Ds.Tables("Table").Rows.Count - 1
                    Dim m As Int32
                    For m = 0 To Dev_lstMantRegProvincias.Items.Count - 1
                        ' The list code goes through CInt and is compared with the row value,
                        ' which VB also converts to a number. Both sides therefore meet as numbers
                        ' whatever their padding.
                        If CInt(Dev_lstMantRegProvincias.Items(m).ToString.Substring(0, InStr(Dev_lstMantRegProvincias.Items(m).ToString, " | ") - 1)) = Ds.Tables("Table").Rows(n)(0) Then
                            Dev_lstMantRegProvincias.SetSelected(m, True)
                        End If
                    Next m
                Next n
                ' DataTable.Select filters the returned rows. When none of them has IdProv 15, the
                ' first list item is deselected.
                If Ds.Tables("Table").Select("IdProv= 15").Length = 0 Then
                    Dev_lstMantRegProvincias.SetSelected(0, False)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads the region list, padding codes to a common width in the same way as
    ''' RellenarAreasManager. Here the width is at least 2: a maximum length of 1 is raised to 2,
    ''' and an empty table gives 2.
    ''' </summary>
    Private Sub RellenarRegiones()
        Dev_lstMantRegiones.Items.Clear()

        Dim LargoMaximo As Int32 = 0
        Dim cadena As String = "SELECT max(len(IDREGION)) FROM region_7 WHERE EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'"
        Dim Ds As New DataSet
        Ds = MyReader(cadena, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            Dim n As Int32
            For n = 0 To Ds.Tables("Table").Rows.Count - 1
                If Not Ds.Tables("Table").Rows(n)(0).ToString = "" Then
                    LargoMaximo = CInt(Ds.Tables("Table").Rows(n)(0).ToString)
                    ' With width 2, region 5 becomes RIGHT('005', 2) = '05'. With width 3, region
                    ' 7 becomes '007' and region 120 stays '120'.
                    If LargoMaximo = 1 Then
                        LargoMaximo = 2
                    End If
                Else
                    LargoMaximo = 2
                End If
            Next
        End If
        Dim PlaceHolder As String = ""
        Dim plh As Int32
        For plh = 0 To LargoMaximo - 1
            PlaceHolder = PlaceHolder & "0"
        Next
        cadena = "SELECT RIGHT('" & PlaceHolder & "'+cast(IDREGION AS varchar)," & LargoMaximo & "),NOMBRE FROM region_7 WHERE EMPRESA='" & UserInfo.Red & "'  AND IDUNICO='" & UserInfo.IdUnico & "' ORDER BY IDREGION"

        Ds.Tables.Clear()
        Ds = MyReader(cadena, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If Ds.Tables("Table").Rows.Count > 0 Then
            Dim n As Int32
            For n = 0 To Ds.Tables("Table").Rows.Count - 1
                Dev_lstMantRegiones.Items.Add(Ds.Tables("Table").Rows(n)(0) & " | " & Ds.Tables("Table").Rows(n)(1))
            Next
        End If

        ' After a reload no region is selected. The province list depends on the selected region,
        ' so it is emptied.
        Dev_lstMantRegiones.SetSelected(0, False)
        GCMantProvincias.Text = "Provincias"
        Dev_lstMantProvincias.Items.Clear()
    End Sub
    ''' <summary>
    ''' Creates a submenu item with the given tag, caption and name and adds it to the popup menu.
    ''' The item is returned so the caller can attach child items to it.
    ''' </summary>
    Private Function CargarSubMenu(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String) As DevExpress.XtraBars.BarSubItem

        Dim O As New DevExpress.XtraBars.BarSubItem
        O.Tag = MyTag
        O.Caption = MyCaption
        O.Name = MyName

        PopUp.AddItem(O)

        Return O
    End Function
End Class
End Namespace
