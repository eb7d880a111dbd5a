Imports System.Text
Imports DevExpress.Map
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Win
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Filtering.Templates
Imports PELRAVEL_Base
Imports ZENVORIO.Capa_Negocio
Imports ZENVORIO.PELRAVEL
Imports ZENVORIO.ZENVORIO

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits XtraUserControl

    ''' <summary>
    ''' Refills the product selector lists that follow the one the user changed, so each shows only
    ''' values still possible under the choices made above it. It first builds an SQL filter from
    ''' the shared VarProducto selections of the lists up to and including the sender, in lstList
    ''' order. It then walks lstList again from the starting list to the end, finds each matching
    ''' ListBoxControl inside the GroupControls of Dev_TabProducto, and loads its distinct values
    ''' through WebDs.MyReader. ComprobarSelectores runs before lstList is read, and any error is
    ''' shown in a message box rather than thrown.
    ''' </summary>
    Private Sub RellenarListasProducto(ByVal senderName As String, ByRef sender As Object,
                                       Optional ByVal beginInIt As Boolean = False)
        ' When cargando is True nothing is queried or cleared, and the cursor is left unchanged.
        If cargando Then Return

        ultimaConsulta = String.Empty
        Dim sqlFrom As String = String.Empty
        Dim sqlWhere As String = String.Empty
        Dim itemName As String
        Dim itemSel As String
        Dim hasFilters As Boolean
        Dim itemCodeContainer As String = String.Empty
        Dim strUltimaCap As String = String.Empty
        Dim selectorTAB As String = String.Empty
        Dim arrProductTmp() As String = Nothing

        '-- Aplicamos un DoEvents para evitar la sensación de bloqueo de la aplicación.
        '-- Le pasamos un Refresh() al combo actual para intentar pintarlo en metro2 y
        '-- evitar que se queden "mochos" los combos al cambiar de selección.
        Application.DoEvents()
        sender.Refresh()

        Try
            Cursor.Current = Cursors.WaitCursor

            ComprobarSelectores()
            ' lstList is a comma-separated list of list box names in selector order. Each name is
            ' expected to start with the seven characters "Dev_Lst", which the later Substring(7)
            ' calls strip, so Dev_LstMarca gives Marca.
            Dim arrSelLst() As String = Split(lstList, ",")

            ' For the 2wm products both the Licencias and Mercado lists are taken out of the outer
            ' loop's list; for other products only Mercado is.
            If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                arrProductTmp = Split(Replace(lstList, "Dev_LstLicencias,Dev_LstMercado,", String.Empty), ",")
            Else
                arrProductTmp = Split(Replace(lstList, "Dev_LstMercado,", String.Empty), ",")
            End If

            ' sqlFrom is reset at the start of each pass, so after the loop it holds only the
            ' conditions built in the pass for the last entry of arrProductTmp. Within a pass, the
            ' list equal to selectorTAB contributes no condition.
            For Each selectorTAB In arrProductTmp
                hasFilters = False
                sqlFrom = String.Empty
                ' Lists are visited in lstList order, and each adds an "and column in(...)"
                ' condition when its VarProducto value is non-empty. The sender's own list is
                ' still included and the loop stops right after it, so lists below the sender
                ' never restrict the query.
                For Each itemName In arrSelLst
                    If selectorTAB <> itemName And Not hasFilters Then
                        ' The case key is the upper-cased name without its seven-character prefix,
                        ' so Dev_LstModelYear gives MODELYEAR.
                        Select Case UCase(itemName.Substring(7, itemName.Length - 7))
                            Case "LICENCIAS"
                                If VarProducto.Var_Licencias <> String.Empty Then
                                    ' Each VarProducto value is placed inside in(...) as it
                                    ' stands, so it must already be a comma-separated SQL list
                                    ' with any quoting done. Every fragment starts with "and "
                                    ' because it is appended after the fixed WHERE conditions of
                                    ' the final query.
                                    sqlFrom = String.Format("{0}and bodytype in({1}) ", sqlFrom, VarProducto.Var_Licencias)
                                End If
                            Case "MERCADO"
                                If VarProducto.Var_Mercado <> String.Empty Then
                                    ' Mercado is the only condition qualified with a table name,
                                    ' which points it at SEG_ID_SEGMENTACIONES from the final
                                    ' query's join.
                                    sqlFrom += String.Format("and SEG_ID_SEGMENTACIONES.mercado in({0}) ", VarProducto.Var_Mercado)
                                End If
                            Case "SEGMENTO"
                                If VarProducto.Var_Seg <> String.Empty Then
                                    sqlFrom = String.Format("{0}and seg in({1}) ", sqlFrom, VarProducto.Var_Seg)
                                End If
                            Case "SUBSEGMENTO"
                                If VarProducto.Var_SubSeg <> String.Empty Then
                                    sqlFrom = String.Format("{0}and subseg in({1}) ", sqlFrom, VarProducto.Var_SubSeg)
                                End If
                            Case "MARCA"
                                If VarProducto.Var_Marca <> String.Empty Then
                                    sqlFrom = String.Format("{0}and marca in({1}) ", sqlFrom, VarProducto.Var_Marca)
                                End If
                            Case "MODELO"
                                If VarProducto.Var_Modelo <> String.Empty Then
                                    sqlFrom = String.Format("{0}and modelo in({1}) ", sqlFrom, VarProducto.Var_Modelo)
                                End If
                            Case "MODELYEAR"
                                If VarProducto.Var_ModelYear <> String.Empty Then
                                    sqlFrom = String.Format("{0}and modelyear in({1}) ", sqlFrom, VarProducto.Var_ModelYear)
                                End If
                            Case "SERIEANIO"
                                If VarProducto.Var_SerieAnio <> String.Empty Then
                                    sqlFrom = String.Format("{0}and serieanio in({1}) ", sqlFrom, VarProducto.Var_SerieAnio)
                                End If
                            Case "SERIEMES"
                                If VarProducto.Var_SerieMes <> String.Empty Then
                                    sqlFrom = String.Format("{0}and seriemes in({1}) ", sqlFrom, VarProducto.Var_SerieMes)
                                End If
                            Case "BODYTYPE"
                                If VarProducto.Var_BodyType <> String.Empty Then
                                    sqlFrom = String.Format("{0}and bodytype in({1}) ", sqlFrom, VarProducto.Var_BodyType)
                                End If
                            Case "BATALLA"
                                If VarProducto.Var_Batalla <> String.Empty Then
                                    sqlFrom = String.Format("{0}and batalla in({1}) ", sqlFrom, VarProducto.Var_Batalla)
                                End If
                            Case "NPTAS"
                                If VarProducto.Var_NPtas <> String.Empty Then
                                    sqlFrom = String.Format("{0}and nptas in({1}) ", sqlFrom, VarProducto.Var_NPtas)
                                End If
                            Case "TRACCION"
                                If VarProducto.Var_Traccion <> String.Empty Then
                                    sqlFrom = String.Format("{0}and traccion in({1}) ", sqlFrom, VarProducto.Var_Traccion)
                                End If
                            Case "FUEL"
                                If VarProducto.Var_Fuel <> String.Empty Then
                                    sqlFrom = String.Format("{0}and fuel in({1}) ", sqlFrom, VarProducto.Var_Fuel)
                                End If
                            Case "EMISIONES"
                                If VarProducto.Var_Emisiones <> String.Empty Then
                                    sqlFrom = String.Format("{0}and emisiones in({1}) ", sqlFrom, VarProducto.Var_Emisiones)
                                End If
                            Case "CC"
                                If VarProducto.Var_CC <> String.Empty Then
                                    sqlFrom = String.Format("{0}and cc in({1}) ", sqlFrom, VarProducto.Var_CC)
                                End If
                            Case "NUMCIL"
                                If VarProducto.Var_NumCil <> String.Empty Then
                                    sqlFrom = String.Format("{0}and numcil in({1}) ", sqlFrom, VarProducto.Var_NumCil)
                                End If
                            Case "CV"
                                If VarProducto.Var_CV <> String.Empty Then
                                    sqlFrom = String.Format("{0}and cv in({1}) ", sqlFrom, VarProducto.Var_CV)
                                End If
                            Case "CAMBIO"
                                If VarProducto.Var_Cambio <> String.Empty Then
                                    sqlFrom = String.Format("{0}and cambio in({1}) ", sqlFrom, VarProducto.Var_Cambio)
                                End If
                            Case "PESO"
                                If VarProducto.Var_Peso <> String.Empty Then
                                    sqlFrom = String.Format("{0}and peso in({1}) ", sqlFrom, VarProducto.Var_Peso)
                                End If
                            Case "PMA"
                                If VarProducto.Var_PMA <> String.Empty Then
                                    sqlFrom = String.Format("{0}and pma in({1}) ", sqlFrom, VarProducto.Var_PMA)
                                End If
                            Case "PRECIO"
                                If VarProducto.Var_Precio <> String.Empty Then
                                    sqlFrom = String.Format("{0}and precio in({1}) ", sqlFrom, VarProducto.Var_Precio)
                                End If
                            Case "PROMOCION"
                                If VarProducto.Var_Promocion <> String.Empty Then
                                    sqlFrom = String.Format("{0}and promocion in({1}) ", sqlFrom, VarProducto.Var_Promocion)
                                End If
                            ' SEGCC adds nothing inside this loop; the SEG/CC selection is applied
                            ' once after the loop from Var_SEG_CC.
                            Case "SEGCC"
                                '------------ Aqui entra Seg_CC -------------------- 20151119
                                '------------ al seleccionar un Seg tengo que intentar pillar la cc con su seg.
                            Case "ACABADOS"
                                If VarProducto.Var_Acabados <> String.Empty Then
                                    ' The Acabados list filters on the singular column ACABADO.
                                    sqlFrom = String.Format("{0}and ACABADO in({1}) ", sqlFrom, VarProducto.Var_Acabados)
                                End If
                        End Select
                    End If
                    If senderName = itemName Then hasFilters = True : Exit For
                Next
            Next

            '----------------------------SELECCION SEC/CC------------------------------------------------'
            If VarProducto.Var_SEG_CC <> String.Empty Then
                ' The SEG/CC condition is added whichever list was changed, after the per-list
                ' conditions of the last pass.
                sqlFrom = sqlFrom & "and " & VarProducto.Var_SEG_CC
            End If
            itemSel = String.Empty
            ' Chooses where refilling starts: the sender itself when beginInIt is True, otherwise
            ' the list right after it in lstList. If senderName is not in lstList, itemSel stays
            ' empty.
            For pos As Integer = 0 To UBound(arrSelLst)
                If senderName = arrSelLst(pos) Then
                    If beginInIt Then
                        itemSel = arrSelLst(pos)
                        Exit For
                    Else
                        itemSel = arrSelLst(pos + 1)
                        Exit For
                    End If
                End If
            Next
            Dim fromFound As Boolean = False
            Dim line As String = Nothing
            Dim SbSqll As New StringBuilder

            ' Once itemSel is reached, fromFound stays True, so that list and every later one in
            ' lstList are processed. Lists before it keep their contents.
            For Each itemName In arrSelLst
                If itemName = itemSel Then fromFound = True
                If fromFound = True Then
                    For Each GrupoControl As Object In Dev_TabProducto.Controls
                        ' Types are compared by full name, so only controls of exactly
                        ' GroupControl and ListBoxControl match, not subclasses. Only list boxes
                        ' sitting directly in a group that sits directly on Dev_TabProducto are
                        ' found.
                        If GrupoControl.GetType.ToString() = "DevExpress.XtraEditors.GroupControl" Then
                            For Each lClick As Object In GrupoControl.Controls
                                If lClick.GetType.ToString() = "DevExpress.XtraEditors.ListBoxControl" Then
                                    If lClick.name.ToUpper() = itemName.ToUpper Then
                                        '--  ### Rellenamos el contenido de cada LstList y
                                        '--  ### ponemos el primer elemento como seleccionado.
                                        If lClick.visible And lClick.Height > 10 Then
                                            ' itemSel is reused here as the column expression;
                                            ' fromFound is already True, so the comparison at the
                                            ' top of the loop no longer depends on it.
                                            itemSel = lClick.Name.Substring(7, lClick.Name.Length - 7)
                                            itemCodeContainer = UCase(itemSel)
                                            ' Maps the list suffix to the SELECT expression
                                            ' (itemSel) and to the GROUP BY/ORDER BY column
                                            ' (strUltimaCap). For example, Dev_LstCV gives "SELECT
                                            ' cast(CV as char) ... group by CV order by CV", while
                                            ' Dev_LstSegmento gives Seg for both.
                                            Select Case itemCodeContainer
                                                Case "SEGMENTO"
                                                    itemSel = "Seg" : strUltimaCap = itemSel
                                                Case "SUBSEGMENTO"
                                                    itemSel = "Subseg" : strUltimaCap = itemSel
                                                Case "MODELYEAR", "NPTAS", "EMISIONES", "CC", "NUMCIL", "CV", "PESO", "PRECIO", "PROMOCION"
                                                    strUltimaCap = itemSel
                                                    itemSel = String.Format("cast({0} as char)", itemSel)
                                                Case "SERIEAÑO"
                                                    strUltimaCap = "SerieAnio"
                                                    itemSel = "cast(SerieAnio as char)"
                                                Case "ACABADOS"
                                                    strUltimaCap = "ACABADO"
                                                    itemSel = "ACABADO"
                                                Case Else
                                                    strUltimaCap = itemSel
                                            End Select

                                            SbSqll.Clear()
                                            ' The batch copies datos into the temporary table
                                            ' #datosD and runs UserInfo.strUpdateModelos. It then
                                            ' selects the grouped values from #datosD joined to
                                            ' SEG_ID_SEGMENTACIONES on PRICARID, for the current
                                            ' UserInfo.idSeg plus the conditions in sqlFrom.
                                            SbSqll.Append("select * into #datosD from datos ")
                                            SbSqll.Append(UserInfo.strUpdateModelos)
                                            SbSqll.AppendFormat("SELECT {0} FROM #datosD DATOS, SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID  and SEG_ID_SEGMENTACIONES.ID_SEG={1} {2} group by {3} order by {3}", itemSel, UserInfo.idSeg, sqlFrom, strUltimaCap)

                                            ' A visible Dev_LstSegCC is left untouched by this
                                            ' query.
                                            If Not lClick.name = "Dev_LstSegCC" Then
                                                ' BeginUpdate and EndUpdate stop the list repainting
                                                ' for each added item, and the Finally makes sure
                                                ' EndUpdate runs even when the query throws.
                                                lClick.BeginUpdate()
                                                Try
                                                lClick.items.clear()

                                                ' For Dev_LstMercado under the 2wm products, the
                                                ' generic query is replaced by one that returns only
                                                ' markets listed for this user in
                                                ' administracionOnline.dbo.usrMercadosOnline. It
                                                ' reads SEG_ID_SEGMENTACIONES from the database
                                                ' named by UserInfo.Product, and quotes in the user
                                                ' values are doubled so they stay inside the SQL
                                                ' literals.
                                                If lClick.Name = "Dev_LstMercado" And (UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012") Then
                                                    SbSqll.Clear()
                                                    SbSqll.Append("select * into #datosD from datos ")
                                                    SbSqll.Append(UserInfo.strUpdateModelos)
                                                    SbSqll.AppendFormat(" SELECT DISTINCT s.mercado FROM #datosD d, administracionOnline.dbo.usrMercadosOnline m,[{0}].dbo.SEG_ID_SEGMENTACIONES s WHERE M.iduser='{1}' AND M.passuser='{2}' AND M.Product='{3}' AND M.BbDd='{4}' and s.ID_SEG={5} and s.mercado=m.mercado and s.pricarid=d.pricarid {6} ORDER BY 1", UserInfo.Product, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"), UserInfo.idSeg, sqlFrom)
                                                End If

                                                Dim ds As DataSet
                                                ' The result is read from the table named "Table",
                                                ' and only the first column of each row is used.
                                                ds = WebDs.MyReader(SbSqll.ToString, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                                                For Each row As Object In ds.Tables("Table").Rows
                                                    line = row.Item(0).ToString.Trim
                                                    ' Blank or "0" values are shown as "-", so the list
                                                    ' never holds an empty entry.
                                                    If String.IsNullOrEmpty(line) OrElse line.Equals("0") Then line = "-"
                                                    lClick.Items.Add(line)
                                                Next
                                                Finally
                                                lClick.EndUpdate()
                                                End Try
                                                lClick.refresh()
                                            End If
                                        Else
                                            ' A hidden or collapsed list (height 10 or less) is
                                            ' only emptied, not queried.
                                            lClick.items.clear()
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Any failure, whether from a query or from control handling, stops the refill at that
            ' point, and lists already filled keep their new contents.
            XtraMessageBox.Show(String.Format("Error rellenando combos: {0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK)
        End Try

        ' This line sits after the Try, so the wait cursor is reset on both the normal path and
        ' the error path.
        Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
