Imports System.Data.SqlClient
Imports DalroVan
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Utils
Imports System.Data.OleDb
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Data
Imports DevExpress.XtraSplashScreen
Imports DalroVan.clsRedTree
Imports DevExpress.XtraSpreadsheet.Utils
Imports DevExpress.Spreadsheet
Imports PELRAVEL_Base.WebDs

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Variables y constantes"


#End Region


#Region "FUNCIONES SEGUIMIENTO TAB. MANTENIMIENTO"
    ''' <summary>
    ''' Builds a popup menu of concessions grouped by hierarchy and shows it at the mouse cursor.
    ''' There is one submenu per ARMA name, a nested submenu per zone name and one button per
    ''' concession. The grouping relies on the query's ORDER BY, which makes rows for the same ARMA
    ''' and zone arrive next to each other.
    ''' </summary>
    Private Sub MenuAsigConcesiones()

        Dim pm As New PopupMenu
        With pm
            .Manager = Me.BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
            .ShowCaption = True
        End With

        Dim selectAsig As String = "SELECT DISTINCT arma_7.IDARMA,ArMa_7.NOMBRE AS ANOMBRE,zona_7.IDZONA,zona_7.NOMBRE AS ZNOMBRE,concesion_7.IDCONCESION,concesion_7.NOMBRE AS CNOMBRE "
        selectAsig += " FROM Arma_7, zona_7, concesion_7"
        ' Leaves out IDARMA 99 and keeps only rows for the current network and user id. The joins
        ' tie each zone to its ARMA and each concession to its zone.
        selectAsig += " WHERE arma_7.IDARMA <> 99 AND arma_7.EMPRESA='" & UserInfo.Red.Trim & "' AND arma_7.IDUNICO='" & UserInfo.IdUnico.Trim & "' "
        selectAsig += " AND arma_7.EMPRESA=zona_7.EMPRESA AND arma_7.IDUNICO=zona_7.IDUNICO AND arma_7.IDARMA=zona_7.IDARMA AND zona_7.EMPRESA=concesion_7.EMPRESA "
        selectAsig += " AND zona_7.IDUNICO=concesion_7.IDUNICO AND arma_7.IDARMA=concesion_7.IDARMA AND zona_7.IDZONA=concesion_7.IDZONA "
        selectAsig += " ORDER BY arma_7.IDARMA,zona_7.IDZONA,concesion_7.IDCONCESION"

        Dim ds As New DataSet
        ds = MyReader(selectAsig, True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)

        Dim menuSubA As New BarSubItem
        Dim menuSubActual As String = ""
        Dim menuSubZ As New BarSubItem
        Dim menuSubZonaActual As String = ""

        ' menuSubActual and menuSubZonaActual hold the last ARMA and zone names seen, and a
        ' submenu is created only when a name changes. For example, rows (A1,Z1,C1), (A1,Z1,C2),
        ' (A1,Z2,C3) produce one A1 submenu containing Z1 with two items and Z2 with one.
        For i = 0 To ds.Tables("Table").Rows.Count - 1
            If menuSubActual <> ds.Tables("Table").Rows(i)("ANOMBRE") Then
                ' Clearing the zone name first makes the inner test true on every new ARMA, so the
                ' first zone of each ARMA always gets a fresh submenu under the new ARMA submenu.
                menuSubZonaActual = ""
                If menuSubZonaActual <> ds.Tables("Table").Rows(i)("ZNOMBRE") Then
                    menuSubA = Funciones.CargarSubMenuBasket(pm, ds.Tables("Table").Rows(i)("ANOMBRE"), ds.Tables("Table").Rows(i)("ANOMBRE"), "ANOMBRE", False)
                    menuSubActual = ds.Tables("Table").Rows(i)("ANOMBRE")

                    menuSubZ = Funciones.CargarSubMenuBasket(menuSubA, ds.Tables("Table").Rows(i)("ZNOMBRE"), ds.Tables("Table").Rows(i)("ZNOMBRE"), "ZNOMBRE", False)
                    menuSubZonaActual = ds.Tables("Table").Rows(i)("ZNOMBRE")
                End If
            Else
                If menuSubZonaActual <> ds.Tables("Table").Rows(i)("ZNOMBRE") Then
                    menuSubZ = Funciones.CargarSubMenuBasket(menuSubA, ds.Tables("Table").Rows(i)("ZNOMBRE"), ds.Tables("Table").Rows(i)("ZNOMBRE"), "ZNOMBRE", False)
                    menuSubZonaActual = ds.Tables("Table").Rows(i)("ZNOMBRE")
                End If
            End If

            Dim bi As New BarButtonItem
            ' The Tag packs the three IDs joined by "***", for example "3***12***40", so a click
            ' handler can split them back apart. Every item is given the same Name,
            ' MenuAsigConcesion.
            bi.Tag = String.Format("{0}***{1}***{2}", ds.Tables("Table").Rows(i)("IDARMA"), ds.Tables("Table").Rows(i)("IDZONA"), ds.Tables("Table").Rows(i)("IDCONCESION"))
            bi.Caption = ds.Tables("Table").Rows(i)("CNOMBRE")
            bi.Name = "MenuAsigConcesion"
            With bi
                menuSubZ.AddItem(bi)
            End With

        Next

        pm.ShowPopup(System.Windows.Forms.Cursor.Position)
    End Sub

#End Region

#Region "FUNCIONES SEGUIMIENTO TAB. ASIGNACION"
#End Region

#Region "FUNCIONES A CANCELAR"

#End Region

#Region "Eventos"


#End Region

#Region "Eventos Mantenimiento Zona"
    ''' <summary>
    ''' Cancelling zone editing clears the zone fields and empties the maintenance grid. It then
    ''' re-enables every selection list, swaps the zone panel back for the grid and reloads the
    ''' selection state, the grid and the areas list.
    ''' </summary>
    Private Sub btnMantZonaCancelar_Click_1(sender As Object, e As EventArgs) Handles btnMantZonaCancelar.Click
        LimpiarZona()

        grdMantenimiento.DataSource = New DataSet
        gvMantenimiento.ViewCaption = " "

        Dev_lstMantZonas.Enabled = True
        Dev_lstMantConcesiones.Enabled = True
        Dev_lstMantPV.Enabled = True

        Dev_lstMantRegiones.Enabled = True
        Dev_lstMantProvincias.Enabled = True

        GC_Zonas.Visible = False
        grdMantenimiento.Visible = True

        ComprobarSeleccionMantenimiento()
        RefrescarGridMantenimiento()
        RellenarAreasManager()
    End Sub

#End Region

#Region "Eventos Mantenimiento Concesion"


#End Region

#Region "Eventos Mantenimiento punto de Venta"
    ''' <summary>
    ''' Uses the same toggle as pvMostrarSplitASIG_CheckedChanged. On the assignment tab it
    ''' refreshes by calling the municipality list's MouseUp handler with Nothing for both
    ''' arguments, so that handler must not depend on sender or e.
    ''' </summary>
    Private Sub pvMostrarsplit2_CheckedChanged(sender As Object, e As Navigation.NavElementEventArgs) Handles pvMostrarsplit2.ElementClick
        If pvMostrarsplit2.Tile.Checked <> True Then
            pvMostrarsplit2.Tile.Checked = True
        Else
            pvMostrarsplit2.Tile.Checked = False
        End If

        Dim selTab As String = Dev_DockTab.SelectedTabPage.Name

        Select Case selTab
            Case "Dev_Mantenimiento"
                Call RefrescarGridMantenimiento()
            Case "Dev_Asignacion"
                Call Dev_lstAsigMunicipios_MouseUp(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Reports whether the form's address differs from the stored one. An empty PventaId looks up
    ''' the concession row; otherwise it looks up the sale point row. If no row is found, the result
    ''' stays False.
    ''' </summary>
    Private Function getHayCambioDireccion(ByVal IdUnico As String, ByVal AMId As String, ByVal ZonaId As String, ByVal ConcesionId As String, ByVal PventaId As String, ByVal Prov As String, ByVal Mun As String, ByVal CP As String, ByVal Dir As String) As Boolean
        getHayCambioDireccion = False
        Dim ds As New DataSet

        If PventaId = "" Then
            ds = MyReader("select * from concesion_7 where IdArma=" & AMId & " and IdZona=" & ZonaId & "  and IdConcesion=" & ConcesionId & " AND IDUNICO='" & IdUnico & "'", True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)
        Else
            ds = MyReader("select * from puntosventa_7 where IdArma=" & AMId & " and IdZona=" & ZonaId & "  and IdConcesion=" & ConcesionId & "  and idpv=" & PventaId & " AND IDUNICO='" & IdUnico & "'", True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)
        End If

        If ds.Tables("Table").Rows.Count > 0 Then
            ' The result is False only when the province, municipality, postcode and address all
            ' equal the stored values after ToString. Any single difference gives True.
            getHayCambioDireccion = Not (Prov = ds.Tables("Table").Rows(0).Item(constPROVINCIA).ToString And Mun = ds.Tables("Table").Rows(0).Item("MUNICIPIO").ToString And CP = ds.Tables("Table").Rows(0).Item("CP").ToString And Dir = ds.Tables("Table").Rows(0).Item("DIRECCION").ToString)
        End If

        Return getHayCambioDireccion
    End Function

    ''' <summary>
    ''' Saves the sale-point form. Validations run in order and each one exits on its first failure.
    ''' The record is then inserted or updated according to accionGrupo, and the modification time
    ''' is stamped. The point is placed either through the map form or from territory coordinates,
    ''' and finally the maintenance and assignment controls are reset.
    ''' </summary>
    Private Sub btnMantPVAceptar_Click(sender As Object, e As EventArgs) Handles btnMantPVAceptar.Click

        If txtMantPVN.Text = "" Or txtMantPVNombre.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar tanto el Nº como el Nombre", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        If Not IsNumeric(txtMantPVN.Text) Then
            XtraMessageBox.Show("N. Tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' The message states that ID 9999 is reserved for the unassigned territory, so a sale
        ' point cannot take it.
        If txtMantPVN.Text = "9999" Then
            XtraMessageBox.Show("El ID 9999 está reservado para el territorio sin asignar, elija otro ID.", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        If txtMantPVCod.Text = "" Then
            XtraMessageBox.Show("Se deben rellenar el código del " & UserInfo.nivelesRed.Nivel4 & "", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        If (cmbMantPVProvincia.Text Is Nothing) OrElse cmbMantPVProvincia.Text = "" Then
            XtraMessageBox.Show("Debe elegir una provincia", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If (cmbMantPVLocalidad.Text Is Nothing) OrElse cmbMantPVLocalidad.Text = "" Then
            XtraMessageBox.Show("Debe elegir un municipio", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If (cmbMantPVCP.Text Is Nothing) OrElse cmbMantPVCP.Text = "" Then
            XtraMessageBox.Show("Debe elegir un código postal", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim numComprobado As Long
        ' numComprobado is only a target for the parse checks, and OrElse stops at the first ID
        ' that fails. Passing these checks means the IDs and the postcode are numeric text, which
        ' is spliced into the SQL below without quotes.
        If Not Long.TryParse(txtMantPVAM.Text.Trim, numComprobado) OrElse Not Long.TryParse(txtMantPVZona.Text.Trim, numComprobado) OrElse Not Long.TryParse(txtMantPVConcesN.Text.Trim, numComprobado) OrElse Not Long.TryParse(txtMantPVN.Text.Trim, numComprobado) Then
            XtraMessageBox.Show("Los identificadores tienen que ser números", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If Not Long.TryParse(cmbMantPVCP.Text.Trim, numComprobado) Then
            XtraMessageBox.Show("El código postal tiene que ser un número", "Simmix", MessageBoxButtons.OK)
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim AMid As String = ""
        AMid = txtMantPVAM.Text
        Dim ZoneID As String = ""
        ZoneID = txtMantPVZona.Text
        Dim ConId As String = ""
        ConId = txtMantPVConcesN.Text
        Dim PvID As String = ""

        PvID = txtMantPVN.Text

        ' The insert path first looks for a sale point with the same number under the same ARMA,
        ' zone, concession and user id. If one is found it rejects the save and restores the
        ' cursor.
        If accionGrupo = constAccionInsertar Then
            Dim rs As New DataSet
            rs = MyReader("select * from puntosventa_7 where IdArma=" & AMid & " and IdZona=" & ZoneID & "  and IdConcesion=" & ConId & "  and idpv=" & txtMantPVN.Text & " AND IDUNICO='" & UserInfo.IdUnico & "'", True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)

            If rs.Tables("Table").Rows.Count > 0 Then
                XtraMessageBox.Show("Ya existe el Nº:" & txtMantPVN.Text & " en la zona: " & ZoneID & " y concesion: " & ConId & ".Pruebe con otro numero", "Simmix", MessageBoxButtons.OK)
                Cursor.Current = Cursors.Default
                Exit Sub
            End If

            Call MyReader("INSERT INTO puntosventa_7 (IDUNICO,EMPRESA,IDPV,IDCONCESION,NOMBRE,IDZONA,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,CODPV,IDARMA) VALUES ('" & UserInfo.IdUnico.Trim & "','" & UserInfo.Red.Trim & "'," & txtMantPVN.Text.Trim & "," & ConId.Trim & ",'" & txtMantPVNombre.Text.Replace("'", "''").Trim & "'," & ZoneID.Trim & ",'" & txtMantPVDireccion.Text.Replace("'", "''").Trim & "','" & cmbMantPVLocalidad.Text.Replace("'", "''").Trim & "','" & cmbMantPVCP.Text.Replace("'", "''").Trim & "','" & cmbMantPVProvincia.Text.Replace("'", "''").Trim & "','" & txtMantPVTel.Text.Replace("'", "''").Trim & "','" & txtMantPVFax.Text.Replace("'", "''").Trim & "','" & txtMantPVMail.Text.Replace("'", "''").Trim & "','" & txtMantPVContacto.Text.Replace("'", "''").Trim & "','" & txtMantPVCod.Text.Replace("'", "''").Trim & "','" & AMid.Trim & "') ", False, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)

            ' On insert, the additional fields are saved only when UserInfo.PuntosVenta is False.
            ' The edit path below saves them in every case.
            If UserInfo.PuntosVenta = False Then
                GrabarCamposAdicionales(constPUNTOVENTA, GC_PV, UserInfo.Red, UserInfo.IdUnico, AMid, ZoneID, ConId, PvID)
            End If

            IdPv = txtMantPVN.Text

        End If

        Dim hayCambioDireccion As Boolean = False
        If accionGrupo = constAccionEditar Then
            ' List items have the form "id | name", and InStr is 1-based. For "12 | Centro", InStr
            ' returns 3, so Substring(0, 2) gives "12". The name starts at index 5 with length 11
            ' - 3 - 2 = 6, which gives "Centro".
            Dim idConSel As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 1)
            Dim idCon_NAME As String = Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantConcesiones.Items(Dev_lstMantConcesiones.SelectedIndex).ToString, " | ") - 2)
            Dim idPvSel As String = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 1)
            Dim idPv_NAME As String = Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Substring(InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") + 2, Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString.Length - InStr(Dev_lstMantPV.Items(Dev_lstMantPV.SelectedIndex).ToString, " | ") - 2)


            ' The address check runs before the UPDATE because it compares the form with the row
            ' still stored under the pre-edit concession and sale point IDs.
            hayCambioDireccion = getHayCambioDireccion(UserInfo.IdUnico, AMid, ZoneID, idConSel, idPvSel, cmbMantPVProvincia.Text, cmbMantPVLocalidad.Text, cmbMantPVCP.Text, txtMantPVDireccion.Text)

            ' The UPDATE finds the row by the previously selected concession and sale point IDs.
            ' This lets SET change IDPV and IDZONA to the values typed in the form.
            Call MyReader("UPDATE puntosventa_7 SET IDPV=" & txtMantPVN.Text.Trim & ",NOMBRE='" & txtMantPVNombre.Text.Replace("'", "''").Trim & "',DIRECCION='" & txtMantPVDireccion.Text.Replace("'", "''").Trim & "',MUNICIPIO='" & cmbMantPVLocalidad.Text.ToString.Replace("'", "''").Trim & "',CP='" & cmbMantPVCP.Text.Replace("'", "''").Trim & "',PROVINCIA='" & cmbMantPVProvincia.Text.ToString.Replace("'", "''").Trim & "',TLFNO='" & txtMantPVTel.Text.Replace("'", "''").Trim & "',FAX='" & txtMantPVFax.Text.Replace("'", "''").Trim & "',EMAIL='" & txtMantPVMail.Text.Replace("'", "''").Trim & "',CONTACTO='" & txtMantPVContacto.Text.Replace("'", "''").Trim & "',IDZONA=" & txtMantPVZona.Text.Trim & ",CODPV='" & txtMantPVCod.Text.Replace("'", "''").Trim & "' WHERE IDARMA=" & AMid.Trim & " AND IDCONCESION=" & idConSel.Trim & " AND IDZONA=" & ZoneID.Trim & " AND IDPV=" & idPvSel.Trim & " AND IDUNICO='" & UserInfo.IdUnico.Trim & "'", False, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)
            GrabarCamposAdicionales(constPUNTOVENTA, GC_PV, UserInfo.Red, UserInfo.IdUnico, AMid, ZoneID, ConId, PvID)

            IdCon = idConSel
        End If

        Dim ahorita As DateTime = Now()

        ' The stored stamp uses the server's getdate(), while the label at the end shows the local
        ' time captured in ahorita before this call.
        Call MyReader("Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)

        ' These form-level IDs and values feed both the map form and the coordinate update below.
        ' IdCon ends up holding the text box value even after the edit path set it from the list.
        IdArma = AMid
        IdZona = ZoneID
        IdCon = ConId
        IdPv = PvID
        nomPv = txtMantPVNombre.Text
        dirPV = txtMantPVDireccion.Text
        'Carga mapa de la concesion
        If UserInfo.mapasMappoint = True Then
            ' With map support enabled, the map form receives the sale point's IDs, address and
            ' whether the address changed. ShowDialog blocks, so the reset below waits until the
            ' map form closes.
            With frmMapaConcesion
                .tipo = constPUNTOVENTA
                .Text = "Posición del " & UserInfo.nivelesRed.Nivel4 & ""
                .nomPv = nomPv
                .IdArma = IdArma
                .IdZona = IdZona
                .IdCon = IdCon
                .IdPV = txtMantPVN.Text
                .dirCon = dirPV
                .localidad = cmbMantPVLocalidad.Text
                .provincia = cmbMantPVProvincia.Text
                .cp = cmbMantPVCP.Text
                .hayCambioDireccion = hayCambioDireccion
                frmMapaConcesion.ShowDialog()
            End With

        Else

            ' Without map support, coordinates come from the first territory_7 row that matches
            ' the chosen province, municipality and postcode.
            Dim SqlL As String = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where " &
                " PROVINCIA='" & cmbMantPVProvincia.Text.Replace("'", "''").Trim & "' AND " &
                " NMUNI='" & Replace(cmbMantPVLocalidad.Text.Trim, "'", "''") & "' AND " &
                " CPOST=" & cmbMantPVCP.Text.Trim

            Dim rs As New DataSet
            rs = MyReader(SqlL, True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)

            If rs.Tables("Table").Rows.Count > 0 Then
                ' Decimal commas in the stored coordinates become points for SQL. If no territory
                ' row matches, SqlL still holds the SELECT, so the call below runs the lookup
                ' again and updates nothing.
                SqlL = "UPDATE puntosventa_7 SET LONGITUD=" & Replace(rs.Tables("Table").Rows(0).Item(1), ",", ".") & ",LATITUD='" & Replace(rs.Tables("Table").Rows(0).Item(0), ",", ".") & "' WHERE IDARMA=" & AMid.Trim & " AND IDCONCESION=" & IdCon.Trim & " AND IDZONA=" & IdZona.Trim & " AND IDPV=" & IdPv.Trim & " AND IDUNICO='" & UserInfo.IdUnico.Trim & "' "
            End If

            Call MyReader(SqlL, False, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)

        End If

        Me.Focus()
        ' The reset that follows hides the edit panels, reloads the areas, regions and provinces,
        ' clears the dependent lists and binds both grids to an empty DataSet with no columns.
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

        Dim ds As New DataSet
        grdMantenimiento.DataSource = ds
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "

        grdAsignacion.DataSource = ds
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "


        txtMantConcesZona.Enabled = True

        lblLastMod.Visible = True
        lblDatoLastMod.Visible = True
        lblDatoLastMod.Text = ahorita.ToShortDateString() & " " & ahorita.ToShortTimeString()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' First step of the province, municipality and postcode cascade. Choosing a province clears
    ''' the locality and loads that province's distinct municipalities into its lookup. Clearing the
    ''' locality also raises cmbMantPVLocalidad_EditValueChanged.
    ''' </summary>
    Private Sub cmbMantPVProvincia_EditValueChanged(sender As Object, e As EventArgs) Handles cmbMantPVProvincia.EditValueChanged
        If Not cmbMantPVProvincia.ItemIndex = -1 Then
            Dim selText As String = cmbMantPVProvincia.Text
            Try
                Me.cmbMantPVLocalidad.EditValue = ""
                Dim selColum As String = "select distinct nmuni from administracionOnline.dbo.territorio_7 where provincia='" & Replace(selText, "'", "''") & "' order by 1"
                Dim ds As New DataSet
                ds = MyReader(selColum, True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)
                If (ds.Tables("Table").Rows.Count > 0) Then
                    With Me.cmbMantPVLocalidad
                        ' The nmuni display column is added only while the lookup has no data
                        ' source yet, so repeated province changes do not add duplicate columns.
                        If .Properties.DataSource Is Nothing Then
                            .Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("nmuni"))
                        End If
                        .Properties.DisplayMember = "nmuni"
                        .Properties.ValueMember = "nmuni"
                        .Properties.DataSource = ds.Tables("Table")
                        .Properties.ShowHeader = False
                        .Properties.ShowFooter = False
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Error cargando municipios." & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Second step of the cascade. While a province is selected, it clears the postcode and loads
    ''' the distinct postcodes for that province and municipality.
    ''' </summary>
    Private Sub cmbMantPVLocalidad_EditValueChanged(sender As Object, e As EventArgs) Handles cmbMantPVLocalidad.EditValueChanged
        If Not cmbMantPVProvincia.ItemIndex = -1 Then
            Dim selText As String = cmbMantPVProvincia.Text
            Dim selText2 As String = cmbMantPVLocalidad.Text
            Try
                Me.cmbMantPVCP.EditValue = ""
                Dim selColum As String = "select distinct cpost from administracionOnline.dbo.territorio_7  where provincia='" & Replace(selText, "'", "''") & "'  and nmuni='" & Replace(selText2, "'", "''") & "' order by 1"
                Dim ds As New DataSet
                ds = MyReader(selColum, True, "CLAVE_SERVICIO", "Table", UserInfo.DataBase)
                If (ds.Tables("Table").Rows.Count > 0) Then
                    With Me.cmbMantPVCP
                        ' The cpost column is added only the first time, before any data source is
                        ' bound, for the same reason as the municipality lookup.
                        If .Properties.DataSource Is Nothing Then
                            .Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("cpost"))
                        End If
                        .Properties.DisplayMember = "cpost"
                        .Properties.ValueMember = "cpost"
                        .Properties.DataSource = ds.Tables("Table")
                        .Properties.ShowHeader = False
                        .Properties.ShowFooter = False
                    End With
                End If
            Catch ex As Exception
                MessageBox.Show("Error cargando CPs." & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

#End Region

#Region "Eventos Mantenimiento Asignacion"
    ''' <summary>
    ''' Opens the split form for the maintenance path with the assignment flag off. Unlike
    ''' pvSplitTerrASIG_ItemClick, it does not dispose an existing instance first.
    ''' </summary>
    Private Sub pvSplitTerr2_ItemClick(sender As Object, e As Navigation.NavElementEventArgs) Handles pvSplitTerr2.ElementClick
        frmSplitTerr.desdeAsignacionTerritorio = False
        frmSplitTerr.Show()
    End Sub
#End Region

#Region "Mantenimiento"
    ''' <summary>
    ''' Cancelling concession editing clears the concession fields and the maintenance grid,
    ''' re-enables the selection lists and empties the zone, concession and sale-point lists. It
    ''' also removes the concession's additional fields before restoring the grid view and reloading
    ''' the selection and grid.
    ''' </summary>
    Private Sub btnMantConcesCancelar_Click(sender As Object, e As EventArgs) Handles btnMantConcesCancelar.Click
        LimpiarConcesion()

        grdMantenimiento.DataSource = New DataSet
        gvMantenimiento.ViewCaption = " "

        Dev_lstMantZonas.Enabled = True
        Dev_lstMantConcesiones.Enabled = True
        Dev_lstMantPV.Enabled = True

        Dev_lstMantRegiones.Enabled = True
        Dev_lstMantProvincias.Enabled = True

        Dev_lstMantZonas.Items.Clear()
        Dev_lstMantConcesiones.Items.Clear()
        Dev_lstMantPV.Items.Clear()

        BorrarCamposAdicionales(constCONCESION, GC_Concesiones, UserInfo.Red)

        GC_Concesiones.Visible = False
        grdMantenimiento.Visible = True

        ComprobarSeleccionMantenimiento()
        RefrescarGridMantenimiento()
    End Sub



#End Region


End Class
End Namespace
