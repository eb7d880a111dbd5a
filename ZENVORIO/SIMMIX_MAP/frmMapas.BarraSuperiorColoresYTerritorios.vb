' Partial form code for a map window: it handles the colour and print buttons of the top menu,
' builds a ColorizeModel from a DataTable, switches label visibility, tears the form down on close
' and draws territory boundary layers. The colour buttons store a translucent colour in
' selectedColor, which mostrarTerritorios later passes to frmMapasHelper.definirBoundaries. The
' checked state of OpcIndicadores decides label visibility in both ComprobarIndicadores and
' mostrarTerritorios. firstmap is set False once territories are drawn and reset to True while the
' form is closing.
Imports _WM.HelperForms
Imports DevExpress.Internal.WinApi
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraMap
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting.Native
Imports ListaToTramos.UC_EdTramosMapa
Imports PELRAVEL.MapasCore
Imports PELRAVEL.MapasCore.MapaManager
Imports PELRAVEL_Base
Imports DalroVan
Imports NorraNix
Imports ZENVORIO.SIMMIX_MAP.Declaraciones

Namespace SIMMIX_MAP
Partial Public Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaraciones"
#End Region

#Region "Barra Superior de Opciones a la izquierda"
    Private Sub BarManager1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        Dim strPrincipal, strProducto, strProceso As String

        ' The guard passes only for a clicked link whose item has a Tag and whose string form
        ' differs from the sub-item type name; inside it only the three local strings are reset to
        ' empty.
        If e.Link IsNot Nothing AndAlso e.Link.Item.Tag IsNot Nothing AndAlso e.Link.Item.ToString <> "DevExpress.XtraBars.BarSubItem" Then
            strPrincipal = String.Empty
            strProducto = String.Empty
            strProceso = String.Empty

        End If

    End Sub
#End Region

#Region "Top Menu - Colores"
    ''' <summary>
    ''' One handler serves the yellow, green and red buttons, so the colour is read from whichever
    ''' tile raised the event.
    ''' </summary>
    Private Sub btnColores_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnYellow.ElementClick, btnGreen.ElementClick, BtnRed.ElementClick
        Dim backColor As Color
        Dim sel_color As Color

        Try
            ' If sender is not a TileNavSubItem, TryCast yields Nothing and this line throws; the
            ' exception is rethrown, but Finally still closes the drop-down.
            backColor = TryCast(sender, TileNavSubItem).Tile.AppearanceItem.Normal.BackColor

            ' Keeps the tile's RGB and fixes alpha at 200 of 255; a tile of (255, 255, 0) becomes
            ' ARGB (200, 255, 255, 0), so the fill stays partly see-through.
            sel_color = Color.FromArgb(200, backColor.R, backColor.G, backColor.B)

            selectedColor = sel_color

            Dim vectorLayer As VectorItemsLayer = Nothing
            ' Only the first vector layer not named "Caracteristicas" is restyled, because of the
            ' Exit For; later vector layers keep their previous selection fill.
            For Each Item In MapCtrl.Layers
                vectorLayer = TryCast(Item, VectorItemsLayer)

                If vectorLayer IsNot Nothing AndAlso vectorLayer.Name <> "Caracteristicas" Then
                    With vectorLayer
                        .SelectedItemStyle.Fill = Me.selectedColor
                        .ZIndex = -10
                    End With
                    Exit For
                End If
            Next

        Catch ex As Exception
            Throw

        Finally
            Me.tnpMenu.HideDropDownWindow()
        End Try

    End Sub

    Private Sub btnPrintMapa_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnPrintMapa.ElementClick
        Cursor.Current = Cursors.WaitCursor

        Try
            Dim pivotGrid As PivotGridControl = Nothing

            ' The pivot grid goes to the printer only when its dock is visible and the panel's
            ' first control is a PivotGrid_UserControl; otherwise Nothing is passed and only the
            ' map is printed.
            If DockPivotGrid.Visible AndAlso PanelPivotCtrl.Controls.Count > 0 Then
                Dim ctrl As PivotGrid_UserControl = TryCast(PanelPivotCtrl.Controls(0), PivotGrid_UserControl)
                If ctrl IsNot Nothing Then
                    pivotGrid = ctrl.getPivotGrid()
                End If
            End If

            Me.m_printMapa.printMapa(MapCtrl, String.Empty, MapCtrl.LookAndFeel, pivotGrid)

        Catch ex As Exception
            ' Any printing failure is reported with a generic message, and the Finally block
            ' restores the cursor.
            XtraMessageBox.Show("Error al imprimir mapa",
                                MyProductOnline,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
#End Region

#Region "ColorizeMap"
    ''' <summary>
    ''' Maps DataTable column names into a ColorizeModel whose colour ranges come from
    ''' uc_colores.getTramos(). A column name that dt lacks makes Columns.Item return Nothing, so
    ''' the ToString call throws and the exception is rethrown.
    ''' </summary>
    Private Function colorizeMap(ByVal dt As DataTable,
                                 ByRef uc_colores As ListaToTramos.UC_EdTramosMapa,
                               ByVal nombreColumna_Label As String,
                               ByVal nombreColumna_SourceKey As String,
                               ByVal nombreColumna_Value As String,
                               Optional ByVal nombreColumna_Percent As String = "Nothing",
                               Optional ByVal showValueDecimals As Boolean = False,
                               Optional ByVal showPercentDecimals As Boolean = True) As PELRAVEL.MapasCore.ColorizeModel

        Try
            Dim o_result As ColorizeModel
            Dim o_ColorizeModel As New ColorizeModel With {
                .ColorSet = uc_colores.getTramos(),
                .LabelColumnName = dt.Columns.Item(nombreColumna_Label).ToString,
                .SourceKeyColumnName = dt.Columns.Item(nombreColumna_SourceKey).ToString,
                .ValueColumnName = dt.Columns.Item(nombreColumna_Value).ToString,
                .PercentColumnName = dt.Columns.Item(nombreColumna_Value).ToString,
                .ShowNameOnLabel = True,
                .ShowValueOnLabel = True,
                .ShowPercentOnLabel = False,
                .ShowPercentDecimals = showPercentDecimals,
                .ShowValueDecimals = showValueDecimals,
                .DataSource = dt
            }

            ' si hay un % de frecuencia distinto a Nothing
            If nombreColumna_Percent <> "Nothing" Then
                ' The default is the literal text "Nothing", not the keyword. Passing Nothing
                ' still enters this branch, because VB compares a Nothing string as empty. For
                ' "Pct", labels show the percent instead of the value, and PercentColumnName
                ' becomes "Pct".
                o_ColorizeModel.ShowPercentOnLabel = True
                o_ColorizeModel.ShowValueOnLabel = False
                o_ColorizeModel.PercentColumnName = nombreColumna_Percent
            End If

            o_result = o_ColorizeModel

            Return o_result

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region "Toolbar Navigation Filters - Opciones Mapa"
    ''' <summary>
    ''' With Generar False it acts as a toggle: it flips the OpcIndicadores tile and shows or hides
    ''' labels to match. With Generar True it leaves the tile as it is and only reapplies its
    ''' current state, which is the same rule mostrarTerritorios uses after drawing.
    ''' </summary>
    Private Sub ComprobarIndicadores(ByVal Generar As Boolean)
        If Generar = False Then
            If Me.OpcIndicadores.Tile.Checked = False Then
                Me.OpcIndicadores.Tile.Checked = True
                mapaManager.MostrarLabels("", VisibilityMode.Default)
            Else
                Me.OpcIndicadores.Tile.Checked = False
                mapaManager.OcultarLabels("")
            End If
        Else
            If Me.OpcIndicadores.Tile.Checked = False Then
                mapaManager.OcultarLabels("")
            Else
                mapaManager.MostrarLabels("", VisibilityMode.Default)
            End If
        End If
    End Sub
#End Region

#Region "Form Closing & closed"
    ''' <summary>
    ''' WinForms raises FormClosed after FormClosing, so this runs after the managers were set to
    ''' Nothing and the map layers were cleared.
    ''' </summary>
    Private Sub frmMapas_New_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Declaraciones.FormsOpen.Seleccion = False
        Me.quitarMapas("Provincias")
        MemoriaHelper.ejecutaGC(True)
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Drops the map managers, disposes the colour-range control if present, calls
    ''' IniciarInstancia(False) on a new ListaToTramos.Instancia, clears every map layer and sets
    ''' firstmap back to True.
    ''' </summary>
    Private Sub frmMapas_New_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim oIns As ListaToTramos.Instancia

        oIns = New ListaToTramos.Instancia

        Me.mapaManager = Nothing
        Me.mapaControlManager = Nothing
        If Me.uc_colores IsNot Nothing Then
            Me.uc_colores.Dispose()
        End If

        oIns.IniciarInstancia(False)
        MapCtrl.Layers.Clear()
        Me.firstmap = True
    End Sub
#End Region

#Region "Dibuja territorios"
    ''' <summary>
    ''' Serializes the user information to JSON and returns the task from GetStringAsync without
    ''' awaiting it. Only exceptions thrown while starting the call are caught, and they give
    ''' Nothing rather than a faulted task, so callers must check for Nothing before awaiting.
    ''' </summary>
    Private Function getUserInfoNombreRed(ByVal o_userInfo As NorraNix.UserInformation) As System.Threading.Tasks.Task(Of String)
        Try
            Dim ls_JSONUserInfo As String = JsonHelper.JsonConvertSerializeObject(Of UserInformation)(o_userInfo)
            Return Me._HttpManager.GetStringAsync("_WM/Red/getUserInfoNombreRed", ls_JSONUserInfo, Nothing)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub mostrarTerritorios(ByVal nombreTerritorio As String)

        Dim useTerritorios As Boolean = False
        Dim territoriosColor As Color = New Color

        Cursor.Current = Cursors.WaitCursor

        MapCtrl.EnableAnimation = False

        ' The progress chart is hidden in Finally, so it closes on success and on error; the Catch
        ' hides it too, before showing the message.
        startProgressChart.mostrarProgressChart(0, Me, 50, 10, False, "Por favor, espere...")

        Try

            ' A name that matches no case toggles nothing and leaves useTerritorios False, so no
            ' boundaries are drawn. Bing is toggled without setting useTerritorios, and postal
            ' codes keep the default-constructed outline colour.
            Select Case nombreTerritorio

                Case NombreCapa.Bing
                    toggleTerritorioBing()

                Case NombreCapa.BCodPostales
                    useTerritorios = toggleTerritorioCodPostales()

                Case NombreCapa.BConcesiones
                    useTerritorios = toggleTerritorioConcesiones()
                    territoriosColor = Color.Black

                Case NombreCapa.BMunicipios
                    useTerritorios = toggleTerritorioMunicipios()
                    territoriosColor = Color.Blue

                Case NombreCapa.BProvincias
                    useTerritorios = toggleTerritorioProvincias()
                    territoriosColor = Color.Chocolate

                Case NombreCapa.BPuntosDeVenta
                    useTerritorios = toggleTerritorioPuntosDeVenta()
                    territoriosColor = Color.Coral

                Case NombreCapa.BRegiones
                    useTerritorios = toggleTerritorioRegiones()
                    territoriosColor = Color.DarkGray

                Case NombreCapa.BZonas
                    useTerritorios = toggleTerritorioZonas()
                    territoriosColor = Color.OrangeRed

            End Select


            If useTerritorios Then
                ' Boundaries are drawn only when the toggle returned True. They use the colour
                ' last chosen in btnColores_ElementClick as the fill and the per-layer colour
                ' picked above as the outline.
                frmMapasHelper.definirBoundaries(MapCtrl, nombreTerritorio, selectedColor, 1, territoriosColor)
                MapCtrl.Refresh()

                ' Labels are reapplied after the refresh, following the checked state of
                ' OpcIndicadores, so the new layer matches the indicator setting.
                If Not Me.OpcIndicadores.Tile.Checked Then
                    Me.mapaManager.OcultarLabels("")
                Else
                    Me.mapaManager.MostrarLabels("", VisibilityMode.Default)
                End If

                Me.firstmap = False
            End If

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            startProgressChart.ocultarProgressChart()
            MessageBox.Show(ex.Message)
        Finally
            startProgressChart.ocultarProgressChart()
            Cursor.Current = Cursors.Default
        End Try

    End Sub
#End Region

End Class
End Namespace
