' Handles the selection form's toolbar and two of its lists. The activity and service lists are
' loaded from rows of the claves table. Two toggles recolour the product and territory group
' boxes, and two buttons build popup menus on demand, from saved queries in the database or from
' the brand list. The toggles and the info button share ultimaConsulta: each toggle empties it, so
' the info button then shows only the last selection filters. Both popup builders create a new
' PopupMenu on BarManager1 for each click and show it at the mouse, with submenus returned by
' CargarSubMenu.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports PELRAVEL_Base

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the activity list with one "ID | TIPO" entry per claves row whose clave is PFPJ for
    ''' the current product, in ID order; a row with ID 4 and TIPO X becomes "4 | X".
    ''' </summary>
    Sub RellenarActividad()

        ' For product galvaliaVO the list is neither cleared nor reloaded, but the deselect loop below
        ' still runs on whatever items it already holds.
        If UserInfo.Product <> "galvaliaVO" Then

            Dev_LstActividad.Items.Clear()

            Dim sSql As String
            ' Apostrophes in the product are doubled so the value stays inside the SQL string
            ' literal; O'X becomes O''X.
            sSql = "SELECT ID, TIPO FROM administraciononline.dbo.claves where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='PFPJ' ORDER BY ID"

            Dim oDS As New DataSet
            oDS = WebDs.MyReader(sSql, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

            ' With zero rows the list simply stays empty after the Clear above.
            If oDS.Tables("Table").Rows.Count > 0 Then
                For i As Int32 = 0 To oDS.Tables("Table").Rows.Count - 1
                    Dev_LstActividad.Items.Add(oDS.Tables("Table").Rows(i)(0) & " | " & oDS.Tables("Table").Rows(i)(1))
                Next
            End If

        End If
        For row As Integer = 0 To Dev_LstActividad.ItemCount - 1
            Dev_LstActividad.SetSelected(row, False)
        Next

    End Sub

    ''' <summary>
    ''' Same steps as RellenarActividad for the service list, reading the rows whose clave is
    ''' SERVICIO; for galvaliaVO the current items are kept and only their selection is cleared.
    ''' </summary>
    Sub RellenarServicio()

        If UserInfo.Product <> "galvaliaVO" Then

            Dev_LstServicio.Items.Clear()

            Dim sSql As String
            sSql = "SELECT ID, TIPO FROM administraciononline.dbo.claves where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='SERVICIO' ORDER BY ID"

            Dim oDS As New DataSet
            oDS = WebDs.MyReader(sSql, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

            If oDS.Tables("Table").Rows.Count > 0 Then
                For i As Int32 = 0 To oDS.Tables("Table").Rows.Count - 1
                    Dev_LstServicio.Items.Add(oDS.Tables("Table").Rows(i)(0) & " | " & oDS.Tables("Table").Rows(i)(1))
                Next
            End If

        End If
        For row As Integer = 0 To Dev_LstServicio.ItemCount - 1
            Dev_LstServicio.SetSelected(row, False)
        Next

    End Sub


    ''' <summary>
    ''' Every key release refilters the municipalities, navigation keys included, so the list
    ''' follows the text as it is typed.
    ''' </summary>
    Private Sub Dev_txtFiltro_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Dev_txtFiltro.KeyUp
        RellenarMunicipiosFiltro()
    End Sub

    Private Sub BarBtnLimpiar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnLimpiar.ItemClick
        ' The wait cursor is shown only while LimpiarVentana runs.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        LimpiarVentana(False, False, True, False, 0, 0)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Product-total toggle: checked gives the six product groups blue text on white, unchecked
    ''' inverts to white text on blue, and the glyph switches between the check icon and the plain
    ''' one. Emptying ultimaConsulta makes the info button fall back to the selection filters alone.
    ''' </summary>
    Public Sub BarTotalProducto_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarTotalProducto.ItemClick
        ultimaConsulta = ""
        ' Index 0 is the blue (72,125,187) and index 1 is white; the two branches swap which one
        ' is fore and which is back colour.
        Dim BackColor_Gr(2) As System.Drawing.Color
        BackColor_Gr(0) = System.Drawing.Color.FromArgb(72, 125, 187)
        BackColor_Gr(1) = System.Drawing.Color.White
        BackColor_Gr(2) = System.Drawing.Color.Red

        If BarTotalProducto.Checked = True Then

            BarTotalProducto.Glyph = My.Resources.tpcheckicon

            GrpMercado.ForeColor = BackColor_Gr(0)
            GrpMercado.BackColor = BackColor_Gr(1)

            GrpSegmento.ForeColor = BackColor_Gr(0)
            GrpSegmento.BackColor = BackColor_Gr(1)

            GrpSubSegmento.ForeColor = BackColor_Gr(0)
            GrpSubSegmento.BackColor = BackColor_Gr(1)

            GrpMarca.ForeColor = BackColor_Gr(0)
            GrpMarca.BackColor = BackColor_Gr(1)

            GrpModelo.ForeColor = BackColor_Gr(0)
            GrpModelo.BackColor = BackColor_Gr(1)

            GrpVersion.ForeColor = BackColor_Gr(0)
            GrpVersion.BackColor = BackColor_Gr(1)


        Else

            BarTotalProducto.Glyph = My.Resources.tpicon

            GrpMercado.ForeColor = BackColor_Gr(1)
            GrpMercado.BackColor = BackColor_Gr(0)

            GrpSegmento.ForeColor = BackColor_Gr(1)
            GrpSegmento.BackColor = BackColor_Gr(0)

            GrpSubSegmento.ForeColor = BackColor_Gr(1)
            GrpSubSegmento.BackColor = BackColor_Gr(0)

            GrpMarca.ForeColor = BackColor_Gr(1)
            GrpMarca.BackColor = BackColor_Gr(0)

            GrpModelo.ForeColor = BackColor_Gr(1)
            GrpModelo.BackColor = BackColor_Gr(0)

            GrpVersion.ForeColor = BackColor_Gr(1)
            GrpVersion.BackColor = BackColor_Gr(0)


        End If

    End Sub

    ''' <summary>
    ''' Territory counterpart of BarTotalProducto_ItemClick for the six territory groups, with the
    ''' same colour swap and the same reset of ultimaConsulta; its glyph is ttcheckicon when checked
    ''' and ttcheckicon2 otherwise.
    ''' </summary>
    Public Sub BarTotalTerritorio_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarTotalTerritorio.ItemClick
        ultimaConsulta = ""
        Dim BackColor_Gr(2) As System.Drawing.Color
        BackColor_Gr(0) = System.Drawing.Color.FromArgb(72, 125, 187)
        BackColor_Gr(1) = System.Drawing.Color.White
        BackColor_Gr(2) = System.Drawing.Color.Red

        If BarTotalTerritorio.Checked = True Then

            GrpAM.ForeColor = BackColor_Gr(0)
            GrpAM.BackColor = BackColor_Gr(1)

            GrpZonas.ForeColor = BackColor_Gr(0)
            GrpZonas.BackColor = BackColor_Gr(1)

            GrpConcesiones.ForeColor = BackColor_Gr(0)
            GrpConcesiones.BackColor = BackColor_Gr(1)

            GrpProvincia.ForeColor = BackColor_Gr(0)
            GrpProvincia.BackColor = BackColor_Gr(1)

            GrpMunicipio.ForeColor = BackColor_Gr(0)
            GrpMunicipio.BackColor = BackColor_Gr(1)

            GrpCP.ForeColor = BackColor_Gr(0)
            GrpCP.BackColor = BackColor_Gr(1)

            BarTotalTerritorio.Glyph = My.Resources.ttcheckicon


        Else

            GrpAM.ForeColor = BackColor_Gr(1)
            GrpAM.BackColor = BackColor_Gr(0)

            GrpZonas.ForeColor = BackColor_Gr(1)
            GrpZonas.BackColor = BackColor_Gr(0)

            GrpConcesiones.ForeColor = BackColor_Gr(1)
            GrpConcesiones.BackColor = BackColor_Gr(0)

            GrpProvincia.ForeColor = BackColor_Gr(1)
            GrpProvincia.BackColor = BackColor_Gr(0)

            GrpMunicipio.ForeColor = BackColor_Gr(1)
            GrpMunicipio.BackColor = BackColor_Gr(0)

            GrpCP.ForeColor = BackColor_Gr(1)
            GrpCP.BackColor = BackColor_Gr(0)

            BarTotalTerritorio.Glyph = My.Resources.ttcheckicon2


        End If

    End Sub

    ''' <summary>
    ''' After a query, the box shows its text, a line break and the filters. Once a total toggle has
    ''' emptied ultimaConsulta, it shows only the last selection filters.
    ''' </summary>
    Private Sub BarBtnInf_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnInf.ItemClick
        If ultimaConsulta <> "" Then
            MsgBox(String.Format("{0} {1}{2}", ultimaConsulta, vbNewLine, filtrosUltimaConsulta), MsgBoxStyle.Information, "Ultima consulta")
        Else
            MsgBox(String.Format("Última selección: {0}{1}", vbNewLine, filtrosUltimaConsulta), MsgBoxStyle.Information, "Ultima consulta")
        End If
    End Sub

    Private Sub BarBtnTramos_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnTramos.ItemClick
        ' ShowDialog blocks until the dialog closes, and a form shown modally is not disposed on
        ' close, so Dispose releases it afterwards.
        Call frmTramosComp.ShowDialog()
        frmTramosComp.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the saved-query menu from rows matching the current user, password, product and
    ''' database. Fixed items come first (create/delete, import, export), then one submenu per
    ''' folder holding that folder's query names.
    ''' </summary>
    Private Sub BarMenuConsultas_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarMenuConsultas.ItemClick

        Dim MenuPrincipal As PopupMenu = New PopupMenu()

        With MenuPrincipal
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
            .ShowCaption = True
        End With

        Dim sSql As String
        ' Ordering by folder, then name, keeps each folder's rows together, which the Aux check
        ' below needs to open each folder's submenu only once.
        sSql = "SELECT distinct CARPETA,NOMBRE from administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER='" & Replace(UserInfo.IdUser, "'", "''") & _
        "' and PASSUSER='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & _
         "' order by 1,2"

        Dim oDS As New DataSet
        oDS = WebDs.MyReader(sSql, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
        Dim Aux As String = ""

        Dim Menu_Carpeta As New BarSubItem


        MenuPrincipal.ItemLinks.Clear()

        Dim btn As New BarButtonItem()
        btn.Tag = "Crear"
        btn.Caption = "Crear/Borrar consultas ..."
        btn.Name = "Crear"
        btn.Glyph = My.Resources.Library_Folder

        ' The create/delete item, tagged Crear, always comes first, ahead of the import and export
        ' items.
        MenuPrincipal.AddItem(btn)

        ' Import and export of the saved queries to a file (BarManager1_ItemClick, GrpImpExpConsultas).
        For Each accion As String In {"Importar", "Exportar"}
            Dim btnImpExp As New BarButtonItem()
            btnImpExp.Tag = accion
            btnImpExp.Caption = accion & " consultas ..."
            btnImpExp.Name = accion
            MenuPrincipal.AddItem(btnImpExp)
        Next

        For i = 0 To oDS.Tables("Table").Rows.Count - 1

            ' A new submenu starts whenever the folder differs from the previous row's; rows
            ' (A,q1), (A,q2), (B,q3) give submenus A and B with two and one items.
            If Aux <> oDS.Tables("Table").Rows(i)("CARPETA") Then
                Menu_Carpeta = CargarSubMenu(MenuPrincipal, oDS.Tables("Table").Rows(i)("CARPETA"), oDS.Tables("Table").Rows(i)("CARPETA"), "Carpeta")
                Aux = oDS.Tables("Table").Rows(i)("CARPETA")
            End If

            Dim brnC As New BarButtonItem()
            brnC.Tag = oDS.Tables("Table").Rows(i)("NOMBRE")
            brnC.Caption = oDS.Tables("Table").Rows(i)("NOMBRE")
            ' Every query button shares the Name Consulta, so only Tag and Caption tell one query
            ' from another.
            brnC.Name = "Consulta"
            brnC.Glyph = My.Resources.mime_aplicacion_maleza_x_icono_8769_16
            Menu_Carpeta.AddItem(brnC)

        Next

        ' The menu opens at the current mouse position.
        MenuPrincipal.ShowPopup(Cursor.Position)
    End Sub

    Private Sub BarBtnCadena_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarBtnCadena.ItemClick
        ' Same modal-then-dispose pattern as BarBtnTramos_ItemClick.
        Call frmExportacionConsultas.ShowDialog()
        frmExportacionConsultas.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a brand popup for the effectiveness view. Brands come from the database, the selected
    ''' brands or all listed brands. They are shown flat when there are few and grouped by initial
    ''' letter when there are many. Any error while building is reported in a message box, and no
    ''' menu appears.
    ''' </summary>
    Private Sub BarMenuEfectividad_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarMenuEfectividad.ItemClick

        Dim MenuMarcasPorGrupo As PopupMenu = New PopupMenu()

        With MenuMarcasPorGrupo
            .Manager = BarManager1
            .MenuAppearance.MenuCaption.TextOptions.HAlignment = HorzAlignment.Center
            .ShowCaption = True
        End With

        Dim i As Int32

        Dim aMarcas(0) As String
        Dim aMarcasGrupo(0) As String

        Try

            Dim ssConsulta As String


            MenuMarcasPorGrupo.ItemLinks.Clear()

            'consigo un vector con todas las marcas de las lista/s de datos selecionada/s.
            If Dev_LstMarca.Items.Count = 0 Then

                ' With an empty brand list, every distinct brand in datos is used in alphabetical
                ' order; zero rows give a zero-length array (ReDim to -1), and the menu then opens
                ' empty.
                ssConsulta = "Select distinct marca from datos order by marca"
                Dim oDS As New DataSet
                oDS = WebDs.MyReader(ssConsulta, True, "DB_PASSWORD_PLACEHOLDER", "marcas", UserInfo.DataBase)

                ReDim aMarcas(oDS.Tables("marcas").Rows.Count - 1)
                For i = 0 To oDS.Tables("marcas").Rows.Count - 1
                    aMarcas(i) = oDS.Tables("marcas").Rows(i)(0)
                Next

            Else

                ' Selected brands take priority; with none selected, all listed brands are used.
                If Dev_LstMarca.SelectedItems.Count > 0 Then

                    ReDim aMarcas(Dev_LstMarca.SelectedItems.Count - 1)

                    For i = 0 To Dev_LstMarca.SelectedItems.Count - 1
                        aMarcas(i) = Dev_LstMarca.SelectedItems(i).ToString
                    Next

                Else

                    ReDim aMarcas(Dev_LstMarca.Items.Count - 1)

                    For i = 0 To Dev_LstMarca.Items.Count - 1
                        aMarcas(i) = Dev_LstMarca.Items(i).ToString
                    Next

                End If
            End If
            'primero hago un popupmenu de marcas.
            If UBound(aMarcas) < 15 Then
                ' A UBound below 15 means at most 15 brands, listed directly; 16 brands give
                ' UBound 15 and go to the grouped branch.
                For i = 0 To UBound(aMarcas)
                    Dim brnMarca As New BarButtonItem()
                    brnMarca.Tag = aMarcas(i)
                    brnMarca.Caption = aMarcas(i)
                    brnMarca.Name = "Marca"
                    MenuMarcasPorGrupo.AddItem(brnMarca)
                Next
            Else

                'Cargo un vector con las letras para agrupar marcas
                Dim _aGrupoMarca(7) As String
                ' Each label serves as both the caption and the tag of its submenu; index 7
                ' collects names not starting with a letter from A to Z or Ñ.
                _aGrupoMarca(0) = "{A B C D}"
                _aGrupoMarca(1) = "{E F G H}"
                _aGrupoMarca(2) = "{I J K L}"
                _aGrupoMarca(3) = "{M N Ñ O}"
                _aGrupoMarca(4) = "{P Q R S}"
                _aGrupoMarca(5) = "{T U V W}"
                _aGrupoMarca(6) = "{X Y Z}"
                _aGrupoMarca(7) = "{Otras}"

                Dim _aContadorMarcasGrupo(6) As Integer

                'creo la matriz donde se guardaran las marcas por grupos.
                ReDim Preserve aMarcasGrupo(Int(UBound(aMarcas)))

                ' aMarcasGrupo was just sized to one slot per brand and holds each brand's group
                ' index as text. The later comparison with j converts that text back. The flags
                ' mark which of the eight groups get a submenu at all.
                Dim aMarcasGrupoExist(7) As Boolean

                ' Slot 7 is not set here and keeps the Boolean default False until a brand falls
                ' into it.
                aMarcasGrupoExist(0) = False
                aMarcasGrupoExist(1) = False
                aMarcasGrupoExist(2) = False
                aMarcasGrupoExist(3) = False
                aMarcasGrupoExist(4) = False
                aMarcasGrupoExist(5) = False
                aMarcasGrupoExist(6) = False

                'rellenmos las posiciones con sus marcas correspondientes.
                For i = 0 To UBound(aMarcas)
                    ' Only the first character decides the group, matched upper-case without accents,
                    ' and Ñ belongs with M to O. A name starting with anything else goes to the last group.
                    ' An empty name makes Substring throw, and the Catch below reports it.
                    Select Case aMarcas(i).ToString.Normalize(System.Text.NormalizationForm.FormD).Substring(0, 1).ToUpperInvariant
                        ' After FormD and upper-casing, "éco" starts with E plus a combining
                        ' accent, so it lands in group 1. Ñ likewise splits into N plus a tilde
                        ' and reaches group 3 through "N".
                        Case "A", "B", "C", "D"
                            aMarcasGrupoExist(0) = True
                            aMarcasGrupo(i) = 0

                        Case "E", "F", "G", "H"
                            aMarcasGrupoExist(1) = True
                            aMarcasGrupo(i) = 1
                        Case "I", "J", "K", "L"
                            aMarcasGrupoExist(2) = True
                            aMarcasGrupo(i) = 2
                        Case "M", "N", "Ñ", "O"
                            aMarcasGrupoExist(3) = True
                            aMarcasGrupo(i) = 3
                        Case "P", "Q", "R", "S"
                            aMarcasGrupoExist(4) = True
                            aMarcasGrupo(i) = 4
                        Case "T", "U", "V", "W"
                            aMarcasGrupoExist(5) = True
                            aMarcasGrupo(i) = 5
                        Case "X", "Y", "Z"
                            aMarcasGrupoExist(6) = True
                            aMarcasGrupo(i) = 6
                        ' Digits, punctuation and other scripts land here; "4x4" goes to group 7.
                        Case Else
                            aMarcasGrupoExist(7) = True
                            aMarcasGrupo(i) = 7
                    End Select
                Next

                ' Groups are built in the fixed order 0 to 7. Brands inside each group keep the
                ' order of aMarcas, so the sorted database source gives sorted submenus.
                For j = 0 To 7
                    ' A group with no brands gets no submenu, so empty letter ranges never appear.
                    If aMarcasGrupoExist(j) Then

                        Dim _BarGrupo As BarSubItem = New BarSubItem

                        ' The submenu returned here receives the brand buttons below; the one
                        ' created on the previous line is replaced.
                        _BarGrupo = CargarSubMenu(MenuMarcasPorGrupo, _aGrupoMarca(j), _aGrupoMarca(j), "Grupo")

                        'rellenamos la lista con las marcas del grupo
                        For i = 0 To UBound(aMarcas)
                            ' Each pass over all brands picks only those of group j. This costs
                            ' eight scans of aMarcas at most, one per group that exists.
                            If aMarcasGrupo(i) = j Then
                                Dim brnMarca As New BarButtonItem()
                                brnMarca.Tag = aMarcas(i)
                                brnMarca.Caption = aMarcas(i)
                                ' Brand buttons share the Name Marca in both layouts; the brand
                                ' text is in Tag and Caption.
                                brnMarca.Name = "Marca"
                                _BarGrupo.AddItem(brnMarca)
                            End If
                        Next

                    End If
                Next

            End If

            ' Reached only if building succeeded; the popup opens at the mouse position.
            MenuMarcasPorGrupo.ShowPopup(Cursor.Position)

        Catch ex As Exception
            ' The exception message follows a line break under a fixed heading, and the handler
            ' then ends without showing any menu.
            XtraMessageBox.Show(String.Format("Error cargando menu marcas efectividad: {0}{1}", vbNewLine, ex.Message), "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

End Class
