' Fills seven checked lists with filter values from a server request, and lets the user draw
' province or postal-code layers on the maps form from the values they check. Loading and the
' reset button fetch one DataSet and bind its tables, by index, to the seven lists, with every
' item checked. Before each map request, the checked values are copied into the shared
' ConstantesAplicacion.filtrosParque object, which is then serialized to JSON and sent. Each
' list's Tag holds "All" or "None", which the select-all buttons use to decide whether to check or
' uncheck.
Imports DevExpress.XtraEditors
Imports DalroVan
Imports PELRAVEL_Base
Imports DevExpress.XtraBars.Docking

Public Class UC_FiltrosParque
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' One HttpManager instance serves all three data requests in this control.
    ''' </summary>
    Private _HttpManager As HttpManager = HttpManager.Instance
#Region "LOAD To DEFAULT"
    Private Sub UC_FiltrosParque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Skipping the rest in design mode keeps the designer from calling the server.
        If Me.DesignMode Then Return

        ' The tags are set before the async fill runs, so a select-all click that comes before the
        ' data arrives still toggles. With "All", the first click unchecks.
        CheckProv.Tag = "All"
        CheckAñoParque.Tag = "All"
        CheckModelos.Tag = "All"
        CheckCanal.Tag = "All"
        CheckFuel.Tag = "All"
        CheckGrisPropio.Tag = "All"
        CheckTransferido.Tag = "All"

        ' rellenarCheckBox is an Async Sub, so Load returns before the lists are filled. Its
        ' errors are shown inside it.
        rellenarCheckBox()
    End Sub
#End Region

#Region "BOTONES ACCION"
    Private Sub btnInicializar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnInicializar.ElementClick
        ' The refill is not awaited, so the "Provincias" layer is removed while the lists are
        ' still reloading.
        rellenarCheckBox()
        frmMapas.quitarMapas("Provincias")
    End Sub
    Private Sub btnProvincias_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnProvincias.ElementClick
        Cursor.Current = Cursors.WaitCursor
        Try
            ' The filters must be copied first, because getParqueProvincia serializes the shared
            ' filter object as it stands at call time.
            actualizarFiltrosParque()
            frmMapas.generarMapaParque(NombreCapa.Provincias, getParqueProvincia())
        Catch ex As Exception
            XtraMessageBox.Show("Error al generar el mapa de parque por provincias: " + ex.Message, "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub btnCodPostales_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnCodPostales.ElementClick
        Cursor.Current = Cursors.WaitCursor
        Try
            actualizarFiltrosParque()
            ' This follows the same flow as the province button, but for the postal-code layer,
            ' and its error message leaves out the exception text.
            frmMapas.generarMapaParque(NombreCapa.CodPostales, getParqueCodPostal())
        Catch ex As Exception
            XtraMessageBox.Show("Error al generar el mapa de parque por códigos postales", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Every filter list on the shared object is replaced, so any later reader sees the current
    ''' checks. An empty list means nothing was checked in that box.
    ''' </summary>
    Private Sub actualizarFiltrosParque()
        Try
            With ConstantesAplicacion.filtrosParque
                .Provincias = getItemsCheckedListBox(Me.CheckProv)
                .AñoParque = getItemsCheckedListBox(Me.CheckAñoParque)
                .Modelos = getItemsCheckedListBox(Me.CheckModelos)
                .Canales = getItemsCheckedListBox(Me.CheckCanal)
                .Fuel = getItemsCheckedListBox(Me.CheckFuel)
                .GrisPropio = getItemsCheckedListBox(Me.CheckGrisPropio)
                .Transferido = getItemsCheckedListBox(Me.CheckTransferido)

            End With
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Private Sub btnCerrar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnCerrar.ElementClick
        Dim Parent = Me.Parent
        ' The code climbs four parent levels, and hides that ancestor only when it is a DockPanel.
        ' Otherwise the click does nothing.
        Dim DockPApp = TryCast(Parent.Parent.Parent.Parent, DockPanel)
        If DockPApp IsNot Nothing Then
            DockPApp.Visible = False
        End If

    End Sub
#End Region

#Region "Métodos Generales"
    ''' <summary>
    ''' One handler serves all seven select-all buttons and matches the sender to its list by
    ''' control Name.
    ''' </summary>
    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAllAñoParque.Click, btnSelectAllFuel.Click, btnSelectAllGrisPropio.Click, btnSelectAllModelos.Click, btnSelectAllProv.Click, btnSelectAllTransferido.Click, btnSelectAllCanal.Click
        Try
            Dim btnSelectAll = TryCast(sender, SimpleButton)
            If btnSelectAll IsNot Nothing Then
                Dim checkedList As DevExpress.XtraEditors.CheckedListBoxControl = Nothing
                Select Case btnSelectAll.Name
                    Case btnSelectAllProv.Name
                        checkedList = CheckProv
                    Case btnSelectAllAñoParque.Name
                        checkedList = CheckAñoParque
                    Case btnSelectAllModelos.Name
                        checkedList = CheckModelos
                    Case btnSelectAllCanal.Name
                        checkedList = CheckCanal
                    Case btnSelectAllFuel.Name
                        checkedList = CheckFuel
                    Case btnSelectAllGrisPropio.Name
                        checkedList = CheckGrisPropio
                    Case btnSelectAllTransferido.Name
                        checkedList = CheckTransferido
                End Select
                ' A tag of "None" checks every item and sets the tag to "All". Any other tag
                ' unchecks every item and sets "None". For example, after loading, the tag is
                ' "All", so one click clears the list and a second click checks every item again.
                If checkedList.Tag = "None" Then
                    checkedList.Tag = "All"
                    checkedList.CheckAll()
                Else
                    checkedList.Tag = "None"
                    checkedList.UnCheckAll()
                End If

            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al seleccionar/deseleccionar Check Box", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function getItemsCheckedListBox(ByRef o_checkedListBox As DevExpress.XtraEditors.CheckedListBoxControl) As List(Of String)
        Try
            Dim o_ItemsSeleccionados As New List(Of String)
            ' The code reads index 1 of each checked item and wraps it in single quotes, so a
            ' checked value X becomes 'X'. No checked items gives an empty list.
            For Each itemSeleccionado In o_checkedListBox.CheckedItems
                o_ItemsSeleccionados.Add(String.Format("'{0}'", itemSeleccionado(1).ToString))
            Next
            Return o_ItemsSeleccionados
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

#Region "GET DATA"
    Private Function getDataSetFiltrosParque() As Task(Of DataSet)
        Try
            ' The task is returned without being awaited, so request errors surface at the Await
            ' in rellenarCheckBox, not in this Try.
            Return _HttpManager.GetDataSetAsync("DalroVan/getFiltrosSimmix", Nothing, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function getParqueProvincia() As DataTable
        Try
            ' The current filters are serialized to JSON as the request payload, and the returned
            ' DataTable is used directly as the layer data.
            Return _HttpManager.GetDataTable("DalroVan/getParqueProvincias", JsonHelper.JsonConvertSerializeObject(ConstantesAplicacion.filtrosParque), True, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function getParqueCodPostal() As DataTable
        Try
            Return _HttpManager.GetDataTable("DalroVan/getParqueCodPostal", JsonHelper.JsonConvertSerializeObject(ConstantesAplicacion.filtrosParque), True, Nothing)
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Callers cannot await this Async Sub. Any failure, such as the DataSet having fewer than
    ''' seven tables, shows a message, and the lists not yet rebound keep their earlier data.
    ''' </summary>
    Private Async Sub rellenarCheckBox()
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim datos = New DataSet()

            datos = Await getDataSetFiltrosParque()

            ' The table order is fixed: 0 through 6 map to provinces, years, models, channels,
            ' fuel, GrisPropio and Transferido. Each table needs an "Items" column, which serves
            ' as both value and display.
            With Me.CheckProv
                .DataSource = datos.Tables(0)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                ' CheckAll runs after binding, so every value starts selected. The "All" tag then
                ' makes the next select-all click uncheck.
                .CheckAll()
                .Tag = "All"
            End With

            With Me.CheckAñoParque
                .DataSource = datos.Tables(1)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                .CheckAll()
                .Tag = "All"
            End With

            With Me.CheckModelos
                .DataSource = datos.Tables(2)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                .CheckAll()
                .Tag = "All"
            End With

            With Me.CheckCanal
                .DataSource = datos.Tables(3)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                .CheckAll()
                .Tag = "All"
            End With

            With Me.CheckFuel
                .DataSource = datos.Tables(4)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                .CheckAll()
                .Tag = "All"
            End With

            With Me.CheckGrisPropio
                .DataSource = datos.Tables(5)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                .CheckAll()
                .Tag = "All"
            End With

            With Me.CheckTransferido
                .DataSource = datos.Tables(6)
                .ValueMember = "Items"
                .DisplayMember = "Items"
                .CheckAll()
                .Tag = "All"
            End With
        Catch ex As Exception
            XtraMessageBox.Show("Error al rellenar Check Box", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The wait cursor is reset here whether the fill succeeded or failed.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
