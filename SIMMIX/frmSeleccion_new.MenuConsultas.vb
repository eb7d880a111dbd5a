' Builds the consulta popup menus, reacts to clicks on their items, and prepares the filter lists
' used when generating maps. CargarBotones and CargarSubMenu add items to a PopupMenu, with an id
' in Tag and a kind in Name. BarManager1_ItemClick reads that Name to pick the action, such as
' switching network or segmentation, opening the import/export panel, loading a saved consulta or
' running the efectividad report. CargarVariablesMapas validates the cube dimensions and measures,
' then fills VarMapas with quoted, comma-joined lists for market, segment, subsegment and brand.
' Each list narrows the database query for the next one, and all state passes through the shared
' UserInfo, VarCubo, VarMapas and VarConsultas objects.
Imports DevExpress.Utils, DevExpress.XtraGrid, DevExpress.XtraGrid.Views.Grid, DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors, DevExpress.XtraBars, DevExpress.XtraCharts
Imports System.Xml, System.IO, System.Data.SqlClient, DevExpress.XtraPrinting, DevExpress.Export, DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository, System.Runtime.InteropServices.Marshal
Imports DevExpress.XtraSplashScreen, System.Drawing.Printing, DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors.Controls, DevExpress.XtraTab, DevExpress.XtraGrid.Views, DevExpress.XtraLayout
Imports System.Reflection, DevExpress.XtraCharts.Native
Imports System.Net.NetworkInformation
Imports PELRAVEL_Base

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Cargar Botones Consultas"
    ''' <summary>
    ''' Adds a leaf button to PopUp. BarManager1_ItemClick uses Name to choose the action and Tag as
    ''' the item's id, and it ignores any item whose Tag is Nothing, so callers must set a Tag for
    ''' the button to do anything.
    ''' </summary>
    Private Sub CargarBotones(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String)
        Dim BarBtn As New DevExpress.XtraBars.BarButtonItem
        BarBtn.Tag = MyTag
        BarBtn.Caption = MyCaption
        BarBtn.Name = MyName
        PopUp.AddItem(BarBtn)
    End Sub
    ''' <summary>
    ''' Adds a submenu and returns it so callers can hang buttons under it. For consulta entries,
    ''' the click handler reads the owning submenu's Tag as the folder, so a submenu that holds
    ''' consultas must carry its folder in Tag.
    ''' </summary>
    Private Function CargarSubMenu(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String) As DevExpress.XtraBars.BarSubItem
        Dim BarBtn As New DevExpress.XtraBars.BarSubItem
        BarBtn.Tag = MyTag
        BarBtn.Caption = MyCaption
        BarBtn.Name = MyName
        PopUp.AddItem(BarBtn)
        Return BarBtn
    End Function
#End Region
#Region "Menus"
    ''' <summary>
    ''' Handles every item click in BarManager1. Items without a Tag, and submenu headers, do
    ''' nothing. Two Select Case blocks on the item Name run one after the other: the first handles
    ''' the network and segmentation choices, the second handles consulta actions.
    ''' </summary>
    Private Sub BarManager1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarManager1.ItemClick
        Dim MyCarpeta As String = ""
        Dim idC As String = ""
        If e.Link IsNot Nothing Then
            If IsNothing(e.Link.Item.Tag) = False Then
                ' The item's string form is compared with the submenu type name, so clicks on
                ' submenu headers fall into this empty branch and only leaf buttons act.
                If e.Link.Item.ToString = "DevExpress.XtraBars.BarSubItem" Then
                Else
                    Select Case e.Link.Item.Name
                        Case "Down_Redes"
                            ' Tag holds the network id and Caption its display name; both are kept
                            ' in UserInfo for later queries.
                            UserInfo.idRed = e.Link.Item.Tag
                            UserInfo.RedName = e.Link.Item.Caption
                            BarRed.Caption = "Red: " & UserInfo.RedName

                            ' Regions depend on the chosen network, so they are reloaded while
                            ' limpiando is True. The choice is then written to Redes_Usuarios for
                            ' the current user.
                            limpiando = True
                            CargarRegiones()
                            limpiando = False
                            WebDs.MyReader("UPDATE Redes_Usuarios SET ID_RED=" & UserInfo.idRed & " WHERE ID_USER='" & UserInfo.IdUnico.Replace("'", "''") & "'", False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                        Case "Down_Seg"
                            UserInfo.idSeg = e.Link.Item.Tag
                            UserInfo.SegmName = e.Link.Item.Caption
                            BarSeg.Caption = "Segmentación: " & UserInfo.SegmName
                            CargarSegmentacion()
                            ' Two UPDATE statements go in one batch, separated only by whitespace,
                            ' which SQL Server accepts. The first clears USED on all of the user's
                            ' segmentations, and the second sets it on the chosen ID_SEG, so at
                            ' most one row stays marked.
                            Dim myquery As String = "UPDATE Segmentaciones_Usuarios SET USED=0 " & "WHERE ID_USER='" & UserInfo.IdUnico.Replace("'", "''") & "' "
                            myquery = myquery & "UPDATE Segmentaciones_Usuarios SET USED=1 WHERE ID_USER='" & UserInfo.IdUnico.Replace("'", "''") & "' AND ID_SEG=" & UserInfo.idSeg
                            WebDs.MyReader(myquery, False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                    End Select
                    Select Case e.Link.Item.Name
                        ' Import and export share GrpImpExpConsultas. btnBuscar.Tag records the
                        ' mode (2 import, 1 export), and only the matching action button is made
                        ' visible.
                        Case "Importar"
                            btnBuscar.Tag = 2
                            btnExportar.Visible = False
                            btnImportar.Visible = True
                            Me.GrpImpExpConsultas.Text = "Importar Consulta"
                            MostrarGrupo(Me.GrpImpExpConsultas, 601, 542)
                            Me.txtRuta.Focus()
                        Case "Exportar"
                            btnBuscar.Tag = 1
                            btnExportar.Visible = True
                            btnImportar.Visible = False
                            Me.GrpImpExpConsultas.Text = "Exportar Consulta"
                            MostrarGrupo(Me.GrpImpExpConsultas, 601, 542)
                            Me.txtRuta.Focus()
                        Case "Crear"
                            frmConsultas.ShowDialog()
                        ' Folder entries have no action of their own; their consultas are reached
                        ' through the submenu.
                        Case "Carpeta"
                        ' The folder id comes from the Tag of the submenu that owns the clicked
                        ' link, and the consulta id from the button's own Tag. After
                        ' CargarConsulta, the loaded UserInfo.Consulta decides which time-period
                        ' button is checked.
                        Case "Consulta"
                            Dim clk As DevExpress.XtraBars.BarButtonItem
                            clk = e.Link.Item
                            MyCarpeta = CType(e.Link.OwnerItem, DevExpress.XtraBars.BarSubItem).Tag
                            idC = clk.Tag
                            frmConsultas.CargarConsulta(MyCarpeta.ToString, idC.ToString, False, 0, 0)

                            ' Values 1 to 7 check exactly one of the seven period buttons and
                            ' uncheck the rest. For example, 3 checks only BarAñoMovil. 0 unchecks
                            ' all seven, and any other value leaves them as they were.
                            Select Case UserInfo.Consulta.BTNTIEMPOS
                                Case 0
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 1
                                    Me.BarMesCerrado.Checked = True
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 2
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = True
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 3
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = True
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 4
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = True
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 5
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = True
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 6 'Hasta hoy
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = True
                                    Me.BarHastaMesCerrado.Checked = False
                                Case 7
                                    Me.BarMesCerrado.Checked = False
                                    Me.BarAñoCerrado.Checked = False
                                    Me.BarAñoMovil.Checked = False
                                    Me.BarMesCurso.Checked = False
                                    Me.BarAñoCurso.Checked = False
                                    Me.BarHastaHoy.Checked = False
                                    Me.BarHastaMesCerrado.Checked = True
                            End Select

                            ' After the load, forecasts are switched off, frmProgressDialog is
                            ' closed and the cursor goes back to default.
                            Me.chkPrevisiones.Checked = False
                            frmProgressDialog.Close()
                            Cursor.Current = Cursors.Default
                        ' If any user-defined year is in use and exportConsulta.Carpeta is empty,
                        ' the report is refused and BarBtnIncDiarioNorm is re-enabled. If a year
                        ' definition is in use but Carpeta is not empty, neither branch runs and
                        ' the click has no effect.
                        Case "Marca"
                            If is_AlgunaDefinicionAño() Then
                                If exportConsulta.Carpeta = "" Then
                                    MsgBox("No se puede calcular el informe con alguna definición de año de usuario.", MsgBoxStyle.Information, "Simmix")
                                    Me.BarBtnIncDiarioNorm.Enabled = True
                                    Exit Sub
                                End If
                            Else
                                ' SenderName is set to BarMenuEfectividad's name before the dates
                                ' are checked. EfectividadDev then runs with the clicked link's
                                ' caption while an overlay progress panel covers the form.
                                VarConsultas.SenderName = BarMenuEfectividad.Name
                                ComprobarFechas()
                                Dim _SplashScreenManager As IOverlaySplashScreenHandle = Nothing
                                _SplashScreenManager = ShowProgressPanel(Me)
                                EfectividadDev(e.Link.Caption)
                                CloseProgressPanel(_SplashScreenManager)
                            End If
                    End Select
                End If
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Returns True only after every check passes and the VarMapas lists are built. Each early exit
    ''' leaves the result False, which is set first, shows a message and re-enables barBtnGenerarDev
    ''' so the user can try again. Export.PerformStep advances the progress display between stages.
    ''' </summary>
    Private Function CargarVariablesMapas() As Boolean
        CargarVariablesMapas = False
        ' ComprobarCubo and ComprobarFechas run before the VarCubo checks below.
        ComprobarCubo()
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ComprobarFechas()
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ' At least one of the three dimension strings (F, H, V) must be non-empty.
        If VarCubo.VarCuboF = "" And VarCubo.VarCuboH = "" And VarCubo.VarCuboV = "" Then
            MsgBox("Tiene que haber al menos una dimensión", MsgBoxStyle.Information, "Simmix")
            Me.barBtnGenerarDev.Enabled = True
            Exit Function
        End If
        If VarCubo.VarCuboM = "" Then
            MsgBox("Tiene que haber al menos una medida", MsgBoxStyle.Information, "Simmix")
            Me.barBtnGenerarDev.Enabled = True
            Exit Function
        End If
        ' Finds the first brand group from the comma-split UserInfo.GruposMarcas that appears
        ' anywhere in a dimension string. Contains is a substring test, so a group name that is
        ' part of a longer entry also matches.
        Dim Mymarca As String = ""
        Dim mygr = UserInfo.GruposMarcas.Split(",")
        For n = 0 To mygr.Length - 1
            If VarCubo.VarCuboV.Contains(mygr(n)) OrElse VarCubo.VarCuboH.Contains(mygr(n)) OrElse VarCubo.VarCuboF.Contains(mygr(n)) Then
                Mymarca = mygr(n)
                Exit For
            End If
        Next
        ' A brand group in the cube cannot be combined with BarTotalProducto.
        If Mymarca <> "" AndAlso Me.BarTotalProducto.Checked = True Then
            MsgBox("No se pueden calcular mapas con dos restos diferentes", MsgBoxStyle.Information, "Simmix")
            Me.barBtnGenerarDev.Enabled = True
            Exit Function
        End If
        ' Selectors are checked before the lists are built from the list boxes.
        ComprobarSelectores()
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ' Uses the selected markets, or every market in the list when none is selected. Each value
        ' is trimmed, has its apostrophes doubled and is wrapped in quotes. For example, A and O'B
        ' become 'A','O''B', once the trailing comma is removed.
        VarMapas.Var_Mercado = ""
        If Dev_LstMercado.SelectedItems.Count > 0 Then
            For n = 0 To Dev_LstMercado.SelectedItems.Count - 1
                VarMapas.Var_Mercado = VarMapas.Var_Mercado & "'" & Dev_LstMercado.SelectedItems(n).ToString.Trim.Replace("'", "''") & "',"
            Next
        Else
            For n = 0 To Dev_LstMercado.Items.Count - 1
                VarMapas.Var_Mercado = VarMapas.Var_Mercado & "'" & Dev_LstMercado.Items(n).ToString.Trim.Replace("'", "''") & "',"
            Next
        End If
        ' The trailing comma is removed only when the list is non-empty. An empty list stays
        ' empty, and later queries then leave out its IN clause.
        If VarMapas.Var_Mercado.Length > 0 Then VarMapas.Var_Mercado = VarMapas.Var_Mercado.Remove(VarMapas.Var_Mercado.Length - 1, 1)
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ' Without a segment selection, the distinct SEG values for the current segmentation are
        ' read from DATOS, narrowed by the market list when there is one. Values from the database
        ' are not trimmed, unlike list items.
        VarMapas.Var_Seg = ""
        If Dev_LstSegmento.SelectedItems.Count > 0 Then
            For n = 0 To Dev_LstSegmento.SelectedItems.Count - 1
                VarMapas.Var_Seg = VarMapas.Var_Seg & "'" & Dev_LstSegmento.SelectedItems(n).ToString.Trim.Replace("'", "''") & "',"
            Next
        Else
            Dim mysqlseg As String = "SELECT SEG " & _
                " FROM DATOS,SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " "
            If VarMapas.Var_Mercado <> "" Then
                mysqlseg = mysqlseg & " AND SEG_ID_SEGMENTACIONES.MERCADO IN (" & VarMapas.Var_Mercado & ") "
            End If
            mysqlseg = mysqlseg & " group by SEG order by SEG "
            Dim myDs As DataSet = New DataSet
            myDs = WebDs.MyReader(mysqlseg, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If myDs.Tables("Table").Rows.Count > 0 Then
                For n = 0 To myDs.Tables("Table").Rows.Count - 1
                    VarMapas.Var_Seg = VarMapas.Var_Seg & "'" & myDs.Tables("Table").Rows(n)(0).ToString.Replace("'", "''") & "',"
                Next
            End If
        End If
        If VarMapas.Var_Seg.Length > 0 Then VarMapas.Var_Seg = VarMapas.Var_Seg.Remove(VarMapas.Var_Seg.Length - 1, 1)
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ' Subsegments follow the same pattern and are also narrowed by the segment list built just
        ' above.
        VarMapas.Var_SubSeg = ""
        If Dev_LstSubSegmento.SelectedItems.Count > 0 Then
            For n = 0 To Dev_LstSubSegmento.SelectedItems.Count - 1
                VarMapas.Var_SubSeg = VarMapas.Var_SubSeg & "'" & Dev_LstSubSegmento.SelectedItems(n).ToString.Trim.Replace("'", "''") & "',"
            Next
        Else
            Dim mysqlsubseg As String = "SELECT SUBSEG " & _
                " FROM DATOS,SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  "
            If VarMapas.Var_Mercado <> "" Then
                mysqlsubseg = mysqlsubseg & " AND SEG_ID_SEGMENTACIONES.MERCADO IN (" & VarMapas.Var_Mercado & ") "
            End If
            If VarMapas.Var_Seg <> "" Then
                mysqlsubseg = mysqlsubseg & " AND SEG IN (" & VarMapas.Var_Seg & ") "
            End If
            mysqlsubseg = mysqlsubseg & " group by SUBSEG order by SUBSEG "
            Dim myDs As DataSet = New DataSet
            myDs = WebDs.MyReader(mysqlsubseg, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If myDs.Tables("Table").Rows.Count > 0 Then
                For n = 0 To myDs.Tables("Table").Rows.Count - 1
                    VarMapas.Var_SubSeg = VarMapas.Var_SubSeg & "'" & myDs.Tables("Table").Rows(n)(0).ToString.Replace("'", "''") & "',"
                Next
            End If
        End If
        If VarMapas.Var_SubSeg.Length > 0 Then VarMapas.Var_SubSeg = VarMapas.Var_SubSeg.Remove(VarMapas.Var_SubSeg.Length - 1, 1)
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ' The brand list depends on whether a brand group was found in the cube. With a group, the
        ' group's rows for the current user, product and database are read, and the outcome
        ' depends on the brand selection and on whether Marca is a dimension.
        VarMapas.Var_Marca = ""
        If Mymarca <> "" Then
            Dim NombreGrupo As String = Mymarca.Trim
            ' Group names may arrive quoted with doubled inner apostrophes. For example, 'O''Neil'
            ' becomes O'Neil before it is escaped again for the query.
            If NombreGrupo.Length >= 2 AndAlso NombreGrupo.StartsWith("'") AndAlso NombreGrupo.EndsWith("'") Then
                NombreGrupo = NombreGrupo.Substring(1, NombreGrupo.Length - 2).Replace("''", "'")
            End If
            Dim Consulta As String = "Select * from administracionOnline.dbo.usrGruposmarcasOnline WHERE NOMBREGRUPO='" & NombreGrupo.Replace("'", "''") & "' " & _
            "AND IDUSER='" & UserInfo.IdUser.Replace("'", "''") & "' AND PASSUSER='" & UserInfo.PassUser.Replace("'", "''") & "' and PRODUCT='" & UserInfo.Product.Replace("'", "''") & _
            "' and BBDD='" & UserInfo.DataBase.Replace("'", "''") & "'"
            Dim myDs As DataSet = New DataSet
            myDs = WebDs.MyReader(Consulta, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            ' With a brand selection, only selected brands that also appear in the group's items
            ' are kept. The items column of every row is joined, and double quotes are stripped
            ' first.
            If Dev_LstMarca.SelectedItems.Count > 0 Then
                If myDs.Tables("Table").Rows.Count > 0 Then
                    Dim lista As String = ""
                    For Each dr As DataRow In myDs.Tables("Table").Rows
                        If lista.Length > 0 Then lista = lista & ","
                        lista = lista & dr.Item("items").ToString.Replace("""", "")
                    Next
                    For n = 0 To Dev_LstMarca.SelectedItems.Count - 1
                        ' The joined item string is split on commas and each trimmed item is
                        ' compared whole, so a selected brand "AB" does not match "XABY".
                        If Array.IndexOf(Array.ConvertAll(Of String, String)(lista.Split(","c), Function(s) s.Trim), Dev_LstMarca.SelectedItems(n).ToString.Trim) >= 0 Then
                            VarMapas.Var_Marca = VarMapas.Var_Marca & "'" & Dev_LstMarca.SelectedItems(n).ToString.Trim.Replace("'", "''") & "',"
                        End If
                    Next
                End If
            ElseIf VarCubo.VarCuboV.Contains("Marca") OrElse VarCubo.VarCuboH.Contains("Marca") OrElse VarCubo.VarCuboF.Contains("Marca") Then
                Dim mysqlmarca As String = "SELECT MARCA " & _
              " FROM DATOS,SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " "
                If VarMapas.Var_Mercado <> "" Then
                    mysqlmarca = mysqlmarca & " AND SEG_ID_SEGMENTACIONES.MERCADO IN (" & VarMapas.Var_Mercado & ") "
                End If
                If VarMapas.Var_Seg <> "" Then
                    mysqlmarca = mysqlmarca & " AND SEG IN (" & VarMapas.Var_Seg & ") "
                End If
                If VarMapas.Var_SubSeg <> "" Then
                    mysqlmarca = mysqlmarca & " AND SUBSEG IN (" & VarMapas.Var_SubSeg & ") "
                End If
                mysqlmarca = mysqlmarca & " group by MARCA order by MARCA "
                myDs = New DataSet
                myDs = WebDs.MyReader(mysqlmarca, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                If myDs.Tables("Table").Rows.Count > 0 Then
                    For n = 0 To myDs.Tables("Table").Rows.Count - 1
                        VarMapas.Var_Marca = VarMapas.Var_Marca & "'" & myDs.Tables("Table").Rows(n)(0).ToString.Replace("'", "''") & "',"
                    Next
                End If
            Else
                ' Otherwise, each group row's whole items value, trimmed and with double quotes
                ' removed, becomes one quoted entry.
                If myDs.Tables("Table").Rows.Count > 0 Then
                    For n = 0 To myDs.Tables("Table").Rows.Count - 1
                        VarMapas.Var_Marca = VarMapas.Var_Marca & "'" & myDs.Tables("Table").Rows(n)("items").ToString.Trim.Replace("""", "").Replace("'", "''") & "',"
                    Next
                End If
            End If
        Else
            ' With no brand group, the selected brands are used, or, when none are selected, all
            ' brands matching the current filters.
            If Dev_LstMarca.SelectedItems.Count > 0 Then
                For n = 0 To Dev_LstMarca.SelectedItems.Count - 1
                    VarMapas.Var_Marca = VarMapas.Var_Marca & "'" & Dev_LstMarca.SelectedItems(n).ToString.Trim.Replace("'", "''") & "',"
                Next
            Else
                Dim mysqlmarca As String = "SELECT MARCA " & _
                " FROM DATOS,SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " "
                If VarMapas.Var_Mercado <> "" Then
                    mysqlmarca = mysqlmarca & " AND SEG_ID_SEGMENTACIONES.MERCADO IN (" & VarMapas.Var_Mercado & ") "
                End If
                If VarMapas.Var_Seg <> "" Then
                    mysqlmarca = mysqlmarca & " AND SEG IN (" & VarMapas.Var_Seg & ") "
                End If
                If VarMapas.Var_SubSeg <> "" Then
                    mysqlmarca = mysqlmarca & " AND SUBSEG IN (" & VarMapas.Var_SubSeg & ") "
                End If
                mysqlmarca = mysqlmarca & " group by MARCA order by MARCA "
                Dim myDs As DataSet = New DataSet
                myDs = WebDs.MyReader(mysqlmarca, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                If myDs.Tables("Table").Rows.Count > 0 Then
                    For n = 0 To myDs.Tables("Table").Rows.Count - 1
                        VarMapas.Var_Marca = VarMapas.Var_Marca & "'" & myDs.Tables("Table").Rows(n)(0).ToString.Replace("'", "''") & "',"
                    Next
                End If
            End If
        End If
        ' Removes the trailing comma, as for the other lists.
        If VarMapas.Var_Marca.Length > 0 Then VarMapas.Var_Marca = VarMapas.Var_Marca.Remove(VarMapas.Var_Marca.Length - 1, 1)
        Export.PerformStep("Cargando mapas...")
        Cursor.Current = Cursors.WaitCursor
        ' Ensures the quoted 'Cp' dimension is present somewhere. If it is missing, it is appended
        ' to VarCuboV, so 'Marca' becomes 'Marca','Cp'.
        If Not VarCubo.VarCuboV.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") Then
            VarCubo.VarCuboV = VarCubo.VarCuboV & ",'Cp'"
        End If
        ' Reached only when every validation passed and all four lists have been built.
        CargarVariablesMapas = True
    End Function
End Class
