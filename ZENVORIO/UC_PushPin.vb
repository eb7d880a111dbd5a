' Lets the user filter and draw push pins on a map, either competitor sites by province and brand
' or points of sale by characteristic, province and network. The host must call
' inicializarUC_PushPin before Apply or Clear, because the map control, image collection and own
' network id start empty. On load the brand and province lists are filled from HTTP endpoints, and
' for product "galvalia_2012" the characteristics tab is filled as well. Apply looks at the
' selected tab and sends the checked values to frmMapas.AplicarPushPinCaracteristicas or to
' MapaManager.mostrarOcultarPushPin. Clear removes the pin layers through the same MapaManager.
Imports DevExpress.XtraMap
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors.Controls

Public Class UC_PushPin

    ''' <summary>
    ''' Stays True until Load finishes, so tsPrinSec_carac_Toggled does not refetch characteristics
    ''' while the controls are still being set up.
    ''' </summary>
    Private cargando As Boolean = True
    Public ultimaConsulta As String = ""
    Private lstList As String = ""
    ''' <summary>
    ''' Draws and clears the pin layers on MapCtrl for both Apply and Clear.
    ''' </summary>
    Private mapamanager As New PELRAVEL.MapasCore.MapaManager
    Private _HttpManager As PELRAVEL_Base.HttpManager = PELRAVEL_Base.HttpManager.Instance()

    ''' <summary>
    ''' Nothing until inicializarUC_PushPin runs; Apply and Clear pass it straight to the map
    ''' manager.
    ''' </summary>
    Private MapCtrl As MapControl = Nothing
    Private ImageCollection1 As DevExpress.Utils.ImageCollection = Nothing
    Private formularioOrigen As Object
    Private id_red_propia As Integer


    ''' <summary>
    ''' Only stores its arguments; the own network id is passed later to mostrarOcultarPushPin on
    ''' the competitors path.
    ''' </summary>
    Public Sub inicializarUC_PushPin(ByVal mapControl As DevExpress.XtraMap.MapControl, ByVal imagenes As DevExpress.Utils.ImageCollection, ByVal id_red As Integer)
        MapCtrl = mapControl
        ImageCollection1 = imagenes
        id_red_propia = id_red
    End Sub

    Private Sub UC_PushPin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both checks keep the designer from running the HTTP fills when the control is shown at
        ' design time.
        If Not Me.DesignMode AndAlso System.ComponentModel.LicenseManager.UsageMode <> System.ComponentModel.LicenseUsageMode.Designtime Then
            RellenarMarcas()
            RellenarProvincias()
            ' "None" is the starting state of the select-all toggles, so the first click on each
            ' button checks every item.
            CheckMarcas.Tag = "None"
            CheckProv.Tag = "None"

            If UserInfo.Product = "galvalia_2012" Then
                Call rellenarOtrasCaracterísticas()
            Else
                ' Outside product "galvalia_2012" the characteristics page is dropped, so Apply always
                ' takes the competitors branch there.
                Dev_TabControl.TabPages.RemoveAt(Dev_TabCaracteristicas.TabIndex)
            End If
            cargando = False
        End If
    End Sub

    ''' <summary>
    ''' The switch picks the endpoint: on fetches point-of-sale characteristics, off fetches the
    ''' concession ones, and the method runs again on every toggle after load.
    ''' </summary>
    Private Sub rellenarOtrasCaracterísticas()
        Try
            ' The labels and network group are hidden first, so on a re-run a field that no longer
            ' comes back stays hidden.
            Def_Campo_1.Visible = False
            Def_Campo_2.Visible = False
            grpRedes.Visible = False

            'Rellenar
            Dim parametros = New With {.Str = UserInfo.Empresa}

            'Puntos de Venta: PDV_caract_galvalia
            Dim DtCaracPDV As DataSet = Nothing
            If tsPrinSec_carac.IsOn Then
                DtCaracPDV = _HttpManager.GetDataSet("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getOtrasCaracteristicasPuntosVenta", parametros, True, Nothing)
            Else 'Solo Principales
                DtCaracPDV = _HttpManager.GetDataSet("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getOtrasCaracteristicasConcesion", parametros, True, Nothing)
            End If

            ' Rows of "Table" name the fields: row 0 goes to label 1 and row 1 to label 2, and any
            ' other rows are ignored. With only one row Def_Campo_2 stays hidden, and
            ' getCaracteristicas then skips the second list.
            For i As Integer = 0 To DtCaracPDV.Tables("Table").Rows.Count - 1 'Debe ser 2 rows (el 1er for)
                Select Case i
                    Case 0
                        Def_Campo_1.Text = DtCaracPDV.Tables("Table").Rows(i).Item("DEF_CAMPO")
                        Def_Campo_1.Visible = True
                    Case 1
                        Def_Campo_2.Text = DtCaracPDV.Tables("Table").Rows(i).Item("DEF_CAMPO")
                        Def_Campo_2.Visible = True
                End Select
            Next
            ' An empty table leaves the list's earlier binding as it was.
            If DtCaracPDV.Tables("Table1").Rows.Count > 0 Then
                CheckedNumSubCampo1.DataSource = DtCaracPDV.Tables("Table1")
                CheckedNumSubCampo1.ValueMember = "NUM_ID"
                CheckedNumSubCampo1.DisplayMember = "DEF_SUBCAMPO"
            End If
            If DtCaracPDV.Tables("Table2").Rows.Count > 0 Then
                CheckedNumSubCampo2.DataSource = DtCaracPDV.Tables("Table2")
                CheckedNumSubCampo2.ValueMember = "NUM_ID"
                CheckedNumSubCampo2.DisplayMember = "DEF_SUBCAMPO"
            End If


            'Redes
            Dim RedesDT As DataTable = Nothing
            ' The endpoint depends on the database name; any other database leaves RedesDT as
            ' Nothing, and the method exits before preselecting a network.
            If UserInfo.DataBase = "galvalia_2012" Then
                RedesDT = _HttpManager.GetDataTable("GALVALIA/galvaliaDesarrolloRed/getRedesPorEmpresa", parametros, True, Nothing)
            ElseIf UserInfo.DataBase = "2wm_2012" Then
                RedesDT = _HttpManager.GetDataTable("2WM/galvaliaDesarrolloRed/getRedesPorEmpresa", parametros, True, Nothing)
            End If

            If Not RedesDT Is Nothing Then
                If RedesDT.Rows.Count > 0 Then
                    CheckedRed.DataSource = RedesDT
                    CheckedRed.ValueMember = "ID_RED"
                    CheckedRed.DisplayMember = "NOMBRE"
                    grpRedes.Visible = True
                End If
            Else
                Exit Sub
            End If
            ' Forces the binding to load so GetItem can return rows right away; the loop then
            ' checks only the first row whose ID_RED matches UserInfo.idRed.
            CheckedRed.ForceInitialize()
            For i As Integer = 0 To TryCast(CheckedRed.DataSource, DataTable).Rows.Count - 1
                If TryCast(CheckedRed.GetItem(i), DataRowView).Item("ID_RED") = UserInfo.idRed Then
                    CheckedRed.SetItemChecked(i, True)
                    Exit For
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("Error al rellenar otras características", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RellenarMarcas()
        Dim parametros = New With {.Str = UserInfo.IdUser}
        Dim DtMarcasComp As DataTable = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasCompetidoras", parametros, True, Nothing)

        ' Value and display use the same "Marca" column; getMarcas reads column 0 of each checked
        ' row.
        CheckMarcas.DataSource = DtMarcasComp
        CheckMarcas.ValueMember = "Marca"
        CheckMarcas.DisplayMember = "Marca"

        ' The own-brand list holds one item, the company name, checked by default. getMarcaPropia
        ' therefore returns the company name unless the user unchecks it.
        CheckMarcaPropia.Items.Add(New DevExpress.XtraEditors.Controls.CheckedListBoxItem(UserInfo.Empresa, False))
        CheckMarcaPropia.Items.Item(0).CheckState = CheckState.Checked
    End Sub

    Private Sub RellenarProvincias()
        ' One table is bound to both province lists, but each control keeps its own checks.
        Dim DtProv As DataTable = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getProvinciasDT", Nothing, True, Nothing)
        CheckProv.DataSource = DtProv
        CheckProv.ValueMember = "provincia"
        CheckProv.DisplayMember = "provincia"

        CheckProv_carac.DataSource = DtProv
        CheckProv_carac.ValueMember = "provincia"
        CheckProv_carac.DisplayMember = "provincia"
    End Sub

    ''' <summary>
    ''' The Tag records the last click, not the actual checks: after the user checks items by hand,
    ''' the next click still follows the Tag.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAllComp.Click
        If CheckMarcas.Tag = "None" Then
            CheckMarcas.Tag = "All"
            CheckMarcas.CheckAll()
        Else
            CheckMarcas.Tag = "None"
            CheckMarcas.UnCheckAll()
        End If
    End Sub

    Private Sub NavAplicar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavAplicar.ElementClick
        Try
            Dim instalaciones As Integer
            ' The selected tab's Name decides the path, so renaming the page would route every
            ' Apply to the competitors branch.
            If Dev_TabControl.SelectedTabPage.Name = "Dev_TabCaracteristicas" Then
                ' getCaracteristicas is called twice, once for the checked sub-field ids and once
                ' for the unchecked ones; getRed returns Nothing when no network is checked. The
                ' returned count is shown in txtInst.
                instalaciones = frmMapas.AplicarPushPinCaracteristicas(Me.getProvincias("Dev_TabCaracteristicas"), tsPrinSec_carac.IsOn, getCaracteristicas(True), Me.getCaracteristicas(False), getRed())
                txtInst.Caption = CStr(instalaciones)
                txtInst.Visible = True
            Else
                ' The competitors path returns no count, so the counter from an earlier
                ' characteristics Apply is hidden.
                txtInst.Visible = False
                AplicarPushPinCompetencia(Me.getProvincias("Dev_TabCompetidores"), Me.getMarcas, Me.getMarcaPropia, tsPrinSec.IsOn)
            End If
        Catch ex As Exception
            txtInst.Visible = False
            XtraMessageBox.Show("Error al mostrar las Instalaciones", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Sub AplicarPushPinCompetencia(Provincias As List(Of String), Marcas As List(Of String), MarcaPropia As String, Secundarias As Boolean)
        Try
            ' The wait cursor is reset in Finally, even when the manager throws.
            Cursor.Current = Cursors.WaitCursor
            mapamanager.mostrarOcultarPushPin(MapCtrl, Provincias, Marcas, MarcaPropia, Secundarias, id_red_propia, UserInfo.DataBase, ImageCollection1)
        Catch ex As Exception
            XtraMessageBox.Show("Error al aplicar la información", "SIMMIX Mapas")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Walks both sub-field lists and sorts each row's NUM_ID into checked (syes) or unchecked
    ''' (sno), then returns one of the two. Example: list 1 has ids 1,2,3 with 2 checked, and list 2
    ''' has 7,8 with 8 checked; this gives syes [2,8] and sno [1,3,7].
    ''' </summary>
    Private Function getCaracteristicas(checked As Boolean) As List(Of String)
        Dim salida As List(Of String)
        Dim syes As New List(Of String)
        Dim sno As New List(Of String)
        Dim insertado As Boolean = False
        For i As Integer = 0 To TryCast(CheckedNumSubCampo1.DataSource, DataTable).Rows.Count - 1
            insertado = False
            Dim selectedRow As DataRowView = TryCast(CheckedNumSubCampo1.GetItem(i), DataRowView)

            For Each Marca As DataRowView In CheckedNumSubCampo1.CheckedItems
                If selectedRow("NUM_ID") = Marca("NUM_ID") Then
                    syes.Add(selectedRow("NUM_ID"))
                    insertado = True
                    Exit For
                End If
            Next
            If insertado = False Then
                sno.Add(selectedRow("NUM_ID"))
            End If
        Next

        insertado = False
        ' The second list counts only when a second field label came back from the server.
        If Def_Campo_2.Visible = True Then
            For i As Integer = 0 To TryCast(CheckedNumSubCampo2.DataSource, DataTable).Rows.Count - 1
                insertado = False
                Dim selectedRow As DataRowView = TryCast(CheckedNumSubCampo2.GetItem(i), DataRowView)

                For Each Marca As DataRowView In CheckedNumSubCampo2.CheckedItems
                    If selectedRow("NUM_ID") = Marca("NUM_ID") Then
                        syes.Add(selectedRow("NUM_ID"))
                        insertado = True
                        Exit For
                    End If
                Next
                If insertado = False Then
                    sno.Add(selectedRow("NUM_ID"))
                End If
            Next
        End If

        If checked Then
            salida = syes
        Else
            salida = sno
        End If
        Return salida
    End Function

    ''' <summary>
    ''' Each checked item is a bound row, and Prov(1) sends the value at column index 1 of the
    ''' provinces table.
    ''' </summary>
    Private Function getProvincias(tab As String) As List(Of String)
        Dim salida As New List(Of String)

        If tab = "Dev_TabCaracteristicas" Then
            For Each Prov In CheckProv_carac.CheckedItems
                salida.Add(Prov(1).ToString)
            Next
        Else
            For Each Prov In CheckProv.CheckedItems
                salida.Add(Prov(1).ToString)
            Next
        End If
        Return salida
    End Function

    Private Function getMarcaPropia() As String
        ' Returns the first checked item, which is the company name added in RellenarMarcas, or
        ' Nothing when it is unchecked.
        If CheckMarcaPropia.CheckedItems.Count > 0 Then
            Return CheckMarcaPropia.CheckedItems(0)
        Else
            Return Nothing
        End If
    End Function

    Private Function getRed() As String
        ' Reads only the first checked network; CheckedRed_ItemCheck keeps at most one checked.
        If CheckedRed.CheckedItems.Count > 0 Then
            Return TryCast(CheckedRed.CheckedItems(0), DataRowView).Item("ID_RED").ToString
        Else
            Return Nothing
        End If
    End Function

    Private Function getMarcas() As List(Of String)
        Dim salida As New List(Of String)
        For Each Marca In CheckMarcas.CheckedItems
            salida.Add(Marca(0).ToString)
        Next
        Return salida
    End Function

    Private Sub btnSelectAllProv_Click(sender As Object, e As EventArgs) Handles btnSelectAllProv.Click
        If CheckProv.Tag = "None" Then
            CheckProv.Tag = "All"
            CheckProv.CheckAll()
        Else
            CheckProv.Tag = "None"
            CheckProv.UnCheckAll()
        End If
    End Sub

    Private Sub btnSelectAllProv_carac_Click(sender As Object, e As EventArgs) Handles btnSelectAllProv_Carac.Click
        If CheckProv_carac.Tag = "None" Then
            CheckProv_carac.Tag = "All"
            CheckProv_carac.CheckAll()
        Else
            CheckProv_carac.Tag = "None"
            CheckProv_carac.UnCheckAll()
        End If
    End Sub

    Private Sub NavLimpiar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavLimpiar.ElementClick
        ' Clearing the layers also hides the count from the last characteristics Apply.
        Call LimpiarCapasPushPin()
        txtInst.Visible = False
    End Sub

    Sub LimpiarCapasPushPin()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' "Todas" is the layer selector handed to the manager on every clear.
            mapamanager.LimpiarCapasPushPin(MapCtrl, "Todas")
        Catch ex As Exception
            XtraMessageBox.Show("Error al limpiar el mapa", "SIMMIX Mapas")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub tsPrinSec_carac_Toggled(sender As Object, e As EventArgs) Handles tsPrinSec_carac.Toggled
        ' Skipped during Load, which fills the characteristics itself once.
        If cargando = False Then
            Call rellenarOtrasCaracterísticas()
        End If
    End Sub

    ''' <summary>
    ''' Gives the network list radio behaviour: checking one item unchecks all the others. The
    ''' unchecks fire this handler again with an unchecked state, which does nothing. Unchecking the
    ''' only checked item leaves none, and getRed then returns Nothing.
    ''' </summary>
    Private Sub CheckedRed_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles CheckedRed.ItemCheck
        If e.State = CheckState.Checked Then
            Dim ctrl As CheckedListBoxControl
            ctrl = TryCast(sender, CheckedListBoxControl)
            For i As Integer = 0 To ctrl.ItemCount - 1
                If i <> e.Index Then
                    ctrl.SetItemChecked(i, False)
                End If
            Next
        End If
    End Sub
End Class
