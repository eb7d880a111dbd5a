' Lets the user choose a main brand in a radio group and a set of compared brands in a checked
' list, then saves or reloads that choice for the current user and passes it to frmMapas to draw
' maps or docked tables at three levels. On load, rellenarCheckBox fills both lists from the
' server, sorted the same way. crearLiderProvincialMarcasModel turns the current selection into a
' LiderProvincialMarcas_Model, which the save, map and table handlers all use. btnCargar fetches
' the stored model and applies it back to the controls. Every handler reports errors in a message
' box and restores the cursor in Finally.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports PELRAVEL.MapasCore
Imports AdministracionOnLine

Public Class UC_LiderProvincial
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' One shared HttpManager instance, through which every server call in the control goes.
    ''' </summary>
    Private _HttpManager As PELRAVEL_Base.HttpManager = PELRAVEL_Base.HttpManager.Instance

    Private Sub UC_LiderProvincial_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Skipping this in the designer keeps server calls out of design time.
        If Not Me.DesignMode Then

            ' "All" matches the CheckAll done after the list is filled, so the first toggle click
            ' unchecks everything.
            chkLstMarcas.Tag = "All"

            ' rellenarCheckBox is an Async Sub and is not awaited, so the colour insert below runs
            ' while the brands are still loading, and Load returns before the lists are filled.
            rellenarCheckBox()
            Try
                ' A failure here only shows a message and does not stop the brand lists from
                ' loading.
                insertarColoresNuevasMarcasUsuario()
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("Error al insertar los colores del usuario", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Returns before the lists are refilled because rellenarCheckBox is not awaited, and fetch
    ''' errors are shown inside rellenarCheckBox instead of reaching this Catch.
    ''' </summary>
    Public Sub cargarDatos()
        Try
            rellenarCheckBox()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnSelectAllMarcas_Click(sender As Object, e As EventArgs) Handles btnSelectAllMarcas.Click
        ' Toggles between checking all and none. Any Tag other than "None" leads to unchecking.
        If chkLstMarcas.Tag = "None" Then
            chkLstMarcas.Tag = "All"
            chkLstMarcas.CheckAll()
        Else
            chkLstMarcas.Tag = "None"
            chkLstMarcas.UnCheckAll()
        End If
    End Sub

    Private Sub btnPivotLiderProvincial_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnPivotProvincial.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The function is invoked here and its model is passed in. All three table handlers
            ' use the same dock name and differ only in the level string.
            frmMapas.mostrarDockPanel("DockLiderProvincial", 340, "Provincial", crearLiderProvincialMarcasModel)

        Catch ex As Exception
            XtraMessageBox.Show("Error crear la tabla de datos de lider provincial", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnPivotLiderConcesion_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnPivotConcesion.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor
            frmMapas.mostrarDockPanel("DockLiderProvincial", 340, "Concesión", crearLiderProvincialMarcasModel)

        Catch ex As Exception
            XtraMessageBox.Show("Error crear la tabla de datos de lider por Concesión", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnPivotLiderPuntoVenta_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnPivotPuntoVenta.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor

            frmMapas.mostrarDockPanel("DockLiderProvincial", 340, "PuntoVenta", crearLiderProvincialMarcasModel)

        Catch ex As Exception
            XtraMessageBox.Show("Error crear la tabla de datos de lider por Punto de Venta", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The task is returned without being awaited, so this Catch only sees errors raised while
    ''' starting the request. Faults surface at the Await in rellenarCheckBox. This call sends
    ''' IdUnico, while the per-user calls send IdUser.
    ''' </summary>
    Private Function getMarcas() As Task(Of DataTable)

        Try
            Return _HttpManager.GetDataTableAsync("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcas", New With {.Str = Declaraciones.UserInfo.IdUnico})
        Catch ex As Exception
            Throw

        End Try

    End Function

    Private Function getUsrLiderProvincialMarcas() As LiderProvincialMarcas_Model

        Try
            ' A synchronous call whose JSON is deserialized. If TryCast yields Nothing, btnCargar
            ' fails when reading MarcaCuotaMapa and shows its error message.
            Return TryCast(PELRAVEL_Base.JsonHelper.JsonConvertDeserializeObject(_HttpManager.GetObjectAsString("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasUsuario", New With {.Str = Declaraciones.UserInfo.IdUser}, True), GetType(LiderProvincialMarcas_Model)), LiderProvincialMarcas_Model)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the server's integer status, which btnGuardar reads as success when it is 1 or 2.
    ''' </summary>
    Private Function guardarMarcasUsuario(o_LiderProvincialMarcas As LiderProvincialMarcas_Model) As Integer
        Try
            Return _HttpManager.GetInteger("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/guardarMarcasUsuario", o_LiderProvincialMarcas)
        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Runs once on load, with the user's IdUser.
    ''' </summary>
    Private Function insertarColoresNuevasMarcasUsuario() As Integer

        Try
            Return _HttpManager.GetInteger("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/insertarColoresNuevasMarcasUsuario", New With {.Str = Declaraciones.UserInfo.IdUser})
        Catch ex As Exception
            Throw

        End Try

    End Function
    ''' <summary>
    ''' Requires a selected main brand, because a SelectedIndex of -1 throws here and the calling
    ''' handler shows its error. As a side effect, the main brand is checked in the list so it
    ''' always appears in ListaMarcas. For example, with main brand B and A and C checked,
    ''' ListaMarcas becomes A, B, C in list order.
    ''' </summary>
    Private Function crearLiderProvincialMarcasModel() As LiderProvincialMarcas_Model
        Try
            Dim sMarcaPrincipalSeleccionada = radioMarcaPrincipal.Properties.Items(radioMarcaPrincipal.SelectedIndex).ToString

            Dim l_LiderProvincial_Marcas As New LiderProvincialMarcas_Model
            l_LiderProvincial_Marcas.MarcaCuotaMapa = sMarcaPrincipalSeleccionada

            Dim index As Integer = 0
            ' For Each yields items rather than positions, so index tracks the position that
            ' SetItemChecked needs.
            For Each item As ListBoxItem In chkLstMarcas.Items
                If sMarcaPrincipalSeleccionada = item.Value.ToString Then
                    chkLstMarcas.SetItemChecked(index, True)
                End If
                index += 1
            Next
            ' CheckedItems already includes the main brand that was checked just above.
            For Each item As CheckedListBoxItem In chkLstMarcas.CheckedItems
                l_LiderProvincial_Marcas.ListaMarcas.Add(item.Value.ToString)
            Next

            ' The identity comes from the global user info, not from the controls.
            l_LiderProvincial_Marcas.IdUnico = Declaraciones.UserInfo.IdUnico
            l_LiderProvincial_Marcas.IdRed = Declaraciones.UserInfo.idRed

            Return l_LiderProvincial_Marcas
        Catch exp As Exception
            Throw
        End Try

    End Function

    Private Sub btnGuardar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnGuardar.ElementClick
        Try
            ' The drop-down is closed before the wait so it does not stay open during the request.
            TileNavMarcas.HideDropDownWindow()
            Cursor.Current = Cursors.WaitCursor

            Dim o_LiderProvincialMarcas = crearLiderProvincialMarcasModel()
            Dim result = guardarMarcasUsuario(o_LiderProvincialMarcas)
            ' Any other result shows no message at all, neither success nor error.
            If result = 1 Or result = 2 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Información guardada correctamente", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch e_x As Exception
            XtraMessageBox.Show("Error guardando la selección de lider provincial", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub btnCargar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnCargar.ElementClick
        Try
            TileNavMarcas.HideDropDownWindow()
            Cursor.Current = Cursors.WaitCursor

            Dim o_LiderProvincialMarcas = getUsrLiderProvincialMarcas()

            Dim index As Integer = 0
            ' If no item matches, the previous selection stays. If several match, the last one
            ' wins.
            For Each item In radioMarcaPrincipal.Properties.Items
                If item.ToString = o_LiderProvincialMarcas.MarcaCuotaMapa Then
                    radioMarcaPrincipal.SelectedIndex = index
                End If
                index += 1
            Next
            ' Unchecking first leaves only the stored brands checked. Stored brands missing from
            ' the list are ignored, and the main brand is not forced on here.
            chkLstMarcas.UnCheckAll()
            index = 0
            For Each item As ListBoxItem In chkLstMarcas.Items

                For Each marca As String In o_LiderProvincialMarcas.ListaMarcas
                    If marca = item.Value.ToString Then
                        chkLstMarcas.SetItemChecked(index, True)
                    End If
                Next
                index += 1
            Next

        Catch e_x As Exception
            XtraMessageBox.Show("Error obteniendo la selección de lider provincial", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub btnProvincias_TileClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnProvincias.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim o_LiderProvincialMarcas = crearLiderProvincialMarcasModel()
            ' The map is built from the current selection, not from the saved one.
            Call frmMapas.mostrarMapaLiderProvincial(o_LiderProvincialMarcas)
        Catch ex As Exception
            XtraMessageBox.Show("Error crear el mapa de lider provincial", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
            ' Unlike save and load, the drop-down is hidden only after the map call, and in
            ' Finally, so it also closes on failure.
            TileNavMarcas.HideDropDownWindow()
        End Try
    End Sub

    Private Sub btnConcesiones_TileClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnConcesiones.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim o_LiderProvincialMarcas = crearLiderProvincialMarcasModel()
            Call frmMapas.mostrarMapaLiderConcesiones(o_LiderProvincialMarcas)
        Catch ex As Exception
            XtraMessageBox.Show("Error crear el mapa de lider por Concesión", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
            ' Same order as the province map: build the model, draw, then close the drop-down.
            TileNavMarcas.HideDropDownWindow()
        End Try
    End Sub

    Private Sub btnPuntosVenta_TileClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnPuntosVenta.ElementClick
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim o_LiderProvincialMarcas = crearLiderProvincialMarcasModel()
            Call frmMapas.mostrarMapaLiderPuntosVenta(o_LiderProvincialMarcas)

        Catch ex As Exception
            XtraMessageBox.Show("Error crear el mapa de lider por Punto de Venta", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
            ' The points-of-sale map follows the same Finally clean-up as the other two maps.
            TileNavMarcas.HideDropDownWindow()

        End Try
    End Sub

    ''' <summary>
    ''' Async Sub, so callers cannot await it. Its errors are handled here and never propagate.
    ''' </summary>
    Private Async Sub rellenarCheckBox()

        Cursor.Current = Cursors.WaitCursor
        Try

            Dim dt_Datos = Await getMarcas()
            ' An empty result leaves both controls holding their previous items.
            If dt_Datos.Rows.Count > 0 Then
                chkLstMarcas.Items.Clear()
                radioMarcaPrincipal.Properties.Items.Clear()
                ' Sorting by Marca gives both controls the same alphabetical order, so radio
                ' indices and list indices refer to the same brand.
                dt_Datos.DefaultView.Sort = "Marca ASC"
                For Each v As Object In dt_Datos.DefaultView

                    chkLstMarcas.Items.Add(New CheckedListBoxItem(v("Marca").ToString))
                    radioMarcaPrincipal.Properties.Items.Add(New RadioGroupItem(Nothing, v("Marca").ToString))
                Next
                ' Tag is not reset here. If it was "None", the next toggle click checks all again,
                ' with no visible change.
                chkLstMarcas.CheckAll()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("Error al rellenar las marcas", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub

End Class
