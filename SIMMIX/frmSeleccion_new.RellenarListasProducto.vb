Partial Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Refills the product filter lists that come after the list named by senderName. The filters
    ''' chosen in that list and in the lists before it are turned into one WHERE fragment. beginInIt
    ''' makes the refill start at the sender itself instead of the next list. Nothing runs while
    ''' cargando is set.
    ''' </summary>
    Private Sub RellenarListasProducto(ByVal senderName As String, ByRef sender As Object, Optional ByVal beginInIt As Boolean = False)
        If Not cargando Then
            ' Any product selection change invalidates the last exportable query, as a region
            ' change does.
            ultimaConsulta = ""
            Dim WHERE As String = ""
            Dim nombreLista As String = ""
            Dim campo As String = ""
            Dim EntryCampo As String = ""
            Dim EntryControl As String = ""
            Dim campoSeg() As String = Nothing

            System.Windows.Forms.Application.DoEvents()
            sender.Refresh()
            Try
                Cursor.Current = Cursors.WaitCursor
                ' Called before lstList and the VarProducto values are read below.
                ComprobarSelectores()
                Dim L() As String
                ' L keeps the list order given by lstList, and that order decides which lists
                ' count as earlier and which as later.
                L = Split(lstList, ",")

                ' For products whose code starts with "2wm", Licencias and Mercado are both left
                ' out of campoSeg; otherwise only Mercado is. The Replace only matches if those
                ' names sit side by side in lstList. A Product shorter than three characters makes
                ' Substring throw, and the Catch below reports it.
                If UserInfo.Product.Substring(0, 3) = "2wm" Then
                    campoSeg = Split(Replace(lstList, "Dev_LstLicencias,Dev_LstMercado,", ""), ",")
                Else
                    campoSeg = Split(Replace(lstList, "Dev_LstMercado,", ""), ",")
                End If

                ' WHERE is reset at the start of each pass. So the fragment used after this loop
                ' is the one built in the pass for the last name in campoSeg.
                For Each EntryCampo In campoSeg
                    Dim bIgual As Boolean = False
                    WHERE = ""
                    For Each EntryControl In L
                        ' The pass's own list is never added to its filter. Once bIgual is set, no
                        ' further names contribute.
                        If EntryCampo <> EntryControl And bIgual = False Then

                            ' Control names start with the seven characters "Dev_Lst", so
                            ' "Dev_LstMarca" gives "MARCA". A name shorter than seven characters
                            ' throws here.
                            Select Case UCase(EntryControl.Substring(7, EntryControl.Length - 7))
                                Case "LICENCIAS" '------------------
                                    If VarProducto.Var_Licencias <> "" Then
                                        ' Every fragment starts with "and " and ends with a space,
                                        ' so fragments can be chained in any order after the fixed
                                        ' join condition. The Var_ values are inserted as they
                                        ' are, so they must already be quoted, comma-separated
                                        ' lists such as "'A','B'".
                                        WHERE = String.Format("{0}and bodytype in({1}) ", WHERE, VarProducto.Var_Licencias)
                                    End If
                                Case "MERCADO" '------------------
                                    If VarProducto.Var_Mercado <> "" Then
                                        ' Mercado is qualified with the segmentation table, unlike
                                        ' the other fields, which are written unqualified.
                                        WHERE = WHERE + String.Format("and SEG_ID_SEGMENTACIONES.mercado in({0}) ", VarProducto.Var_Mercado)
                                    End If
                                Case "SEGMENTO" '------------------
                                    If VarProducto.Var_Seg <> "" Then
                                        WHERE = String.Format("{0}and seg in({1}) ", WHERE, VarProducto.Var_Seg)
                                    End If
                                Case "SUBSEGMENTO" '------------------
                                    If VarProducto.Var_SubSeg <> "" Then
                                        WHERE = String.Format("{0}and subseg in({1}) ", WHERE, VarProducto.Var_SubSeg)
                                    End If
                                Case "MARCA" '------------------
                                    If VarProducto.Var_Marca <> "" Then
                                        WHERE = String.Format("{0}and marca in({1}) ", WHERE, VarProducto.Var_Marca)
                                    End If

                                Case "MODELO" '------------------
                                    If VarProducto.Var_Modelo <> "" Then
                                        WHERE = String.Format("{0}and modelo in({1}) ", WHERE, VarProducto.Var_Modelo)
                                    End If
                                Case "MODELYEAR" '------------------
                                    If VarProducto.Var_ModelYear <> "" Then
                                        WHERE = String.Format("{0}and modelyear in({1}) ", WHERE, VarProducto.Var_ModelYear)
                                    End If

                                Case "SERIEANIO" '------------------
                                    If VarProducto.Var_SerieAnio <> "" Then
                                        WHERE = String.Format("{0}and serieanio in({1}) ", WHERE, VarProducto.Var_SerieAnio)
                                    End If
                                Case "SERIEMES" '------------------
                                    If VarProducto.Var_SerieMes <> "" Then
                                        WHERE = String.Format("{0}and seriemes in({1}) ", WHERE, VarProducto.Var_SerieMes)
                                    End If

                                Case "BODYTYPE" '------------------
                                    If VarProducto.Var_BodyType <> "" Then
                                        WHERE = String.Format("{0}and bodytype in({1}) ", WHERE, VarProducto.Var_BodyType)
                                    End If

                                Case "BATALLA" '------------------
                                    If VarProducto.Var_Batalla <> "" Then
                                        WHERE = String.Format("{0}and batalla in({1}) ", WHERE, VarProducto.Var_Batalla)
                                    End If

                                Case "NPTAS" '------------------
                                    If VarProducto.Var_NPtas <> "" Then
                                        WHERE = String.Format("{0}and nptas in({1}) ", WHERE, VarProducto.Var_NPtas)
                                    End If

                                Case "TRACCION" '------------------
                                    If VarProducto.Var_Traccion <> "" Then
                                        WHERE = String.Format("{0}and traccion in({1}) ", WHERE, VarProducto.Var_Traccion)
                                    End If

                                Case "FUEL" '------------------
                                    If VarProducto.Var_Fuel <> "" Then
                                        WHERE = String.Format("{0}and fuel in({1}) ", WHERE, VarProducto.Var_Fuel)
                                    End If
                                Case "EMISIONES" '------------------
                                    If VarProducto.Var_Emisiones <> "" Then
                                        WHERE = String.Format("{0}and emisiones in({1}) ", WHERE, VarProducto.Var_Emisiones)
                                    End If
                                Case "CC" '------------------
                                    If VarProducto.Var_CC <> "" Then
                                        WHERE = String.Format("{0}and cc in({1}) ", WHERE, VarProducto.Var_CC)
                                    End If

                                Case "NUMCIL" '------------------
                                    If VarProducto.Var_NumCil <> "" Then
                                        WHERE = String.Format("{0}and numcil in({1}) ", WHERE, VarProducto.Var_NumCil)
                                    End If

                                Case "CV" '------------------
                                    If VarProducto.Var_CV <> "" Then
                                        WHERE = String.Format("{0}and cv in({1}) ", WHERE, VarProducto.Var_CV)
                                    End If
                                Case "CAMBIO" '------------------
                                    If VarProducto.Var_Cambio <> "" Then
                                        WHERE = String.Format("{0}and cambio in({1}) ", WHERE, VarProducto.Var_Cambio)
                                    End If
                                Case "PESO" '------------------
                                    If VarProducto.Var_Peso <> "" Then
                                        WHERE = String.Format("{0}and peso in({1}) ", WHERE, VarProducto.Var_Peso)
                                    End If
                                Case "PMA" '------------------
                                    If VarProducto.Var_PMA <> "" Then
                                        WHERE = String.Format("{0}and pma in({1}) ", WHERE, VarProducto.Var_PMA)
                                    End If

                                Case "PRECIO" '------------------
                                    If VarProducto.Var_Precio <> "" Then
                                        WHERE = String.Format("{0}and precio in({1}) ", WHERE, VarProducto.Var_Precio)
                                    End If
                                Case "PROMOCION" '------------------
                                    If VarProducto.Var_Promocion <> "" Then
                                        WHERE = String.Format("{0}and promocion in({1}) ", WHERE, VarProducto.Var_Promocion)
                                    End If
                                ' SegCC adds nothing in this loop; its condition is appended once
                                ' after the loop instead.
                                Case "SEGCC" '------------------

                                Case "ACABADOS" '------------------
                                    If VarProducto.Var_Acabados <> "" Then
                                        WHERE = String.Format("{0}and ACABADO in({1}) ", WHERE, VarProducto.Var_Acabados)
                                    End If
                            End Select
                        End If
                        ' The check comes after the filter is added, so the sender's own selection
                        ' is included. Example: L = Dev_LstMarca, Dev_LstModelo, Dev_LstFuel, with
                        ' sender Dev_LstModelo, Var_Marca "'A'" and Var_Modelo "'B'". The Fuel
                        ' pass builds "and marca in('A') and modelo in('B') " and stops at Modelo.
                        If senderName = EntryControl Then
                            bIgual = True
                            Exit For
                        End If
                    Next
                Next

                ' Var_SEG_CC is appended as a whole condition, not wrapped in an IN list.
                If VarProducto.Var_SEG_CC <> "" Then
                    WHERE = WHERE + "and " & VarProducto.Var_SEG_CC
                End If
                Dim NombreSender As String = ""

                ' Finds the sender's position in L to pick the first list to refill.
                For i As Integer = 0 To UBound(L)
                    If senderName = L(i) Then
                        If beginInIt Then
                            NombreSender = L(i)
                        Else
                            ' Without beginInIt, the refill starts at the list after the sender.
                            ' If the sender is the last name in L, i + 1 is past the end and the
                            ' Catch reports the error. If senderName is not in L, NombreSender
                            ' stays empty.
                            NombreSender = L(i + 1)
                        End If
                        Exit For
                    End If
                Next i

                Dim SenderEncontrado As Boolean = False
                For Each EntryControl In L
                    If EntryControl = NombreSender Then
                        SenderEncontrado = True
                    End If
                    ' Once NombreSender is reached, it and every later name in L are handled. In
                    ' the example above, only Dev_LstFuel is refilled.
                    If SenderEncontrado Then
                        For Each cntrl As Object In Dev_TabProducto.Controls
                            ' Only list boxes placed directly inside a GroupControl on the product
                            ' tab are searched. The name match ignores case.
                            If cntrl.GetType().ToString = "DevExpress.XtraEditors.GroupControl" Then
                                For Each cntrlGrp As Object In cntrl.Controls
                                    If cntrlGrp.GetType().ToString = "DevExpress.XtraEditors.ListBoxControl" Then
                                        If cntrlGrp.name.toupper = EntryControl.ToUpper Then
                                            ' A list that is hidden or 10 pixels high or less is
                                            ' cleared instead of queried.
                                            If cntrlGrp.visible And cntrlGrp.Height > 10 Then
                                                nombreLista = cntrlGrp.Name.Substring(7, cntrlGrp.Name.Length - 7)

                                                ' nombreLista is the SELECT expression and campo is
                                                ' the GROUP BY and ORDER BY column. For "Dev_LstCC",
                                                ' the query selects "cast(CC as char)" but groups
                                                ' and sorts by CC, so the items come back in the
                                                ' column's own order and are shown as text.
                                                Select Case UCase(nombreLista)
                                                    Case "SEGMENTO" '------------------
                                                        nombreLista = "Seg"
                                                        campo = nombreLista
                                                    Case "SUBSEGMENTO" '------------------
                                                        nombreLista = "Subseg"
                                                        campo = nombreLista
                                                    Case "MODELYEAR", "NPTAS", "EMISIONES", "CC", "NUMCIL", "CV", "PESO", "PRECIO", "PROMOCION"
                                                        campo = nombreLista
                                                        nombreLista = String.Format("cast({0} as char)", nombreLista)
                                                    Case "SERIEAÑO"
                                                        campo = "SerieAnio"
                                                        nombreLista = "cast(SerieAnio as char)"
                                                    Case "ACABADOS"
                                                        campo = "ACABADO"
                                                        nombreLista = "ACABADO"
                                                    Case Else
                                                        campo = nombreLista
                                                End Select
                                                Dim strSQL As String = ""
                                                ' The data is copied into the session temp table
                                                ' #datosD first. UserInfo.strUpdateModelos then runs
                                                ' on that copy before the SELECT reads it.
                                                strSQL = "select * into #datosD from datos "
                                                strSQL = strSQL + UserInfo.strUpdateModelos
                                                ' The join ties the data to the user's segmentation
                                                ' through PRICARID and UserInfo.idSeg. The product
                                                ' filters follow as the WHERE fragment built above.
                                                strSQL = strSQL + String.Format(" SELECT {0} FROM #datosD DATOS,SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID  and SEG_ID_SEGMENTACIONES.ID_SEG={1} {2} group by {3} order by {3}", nombreLista, UserInfo.idSeg, WHERE, campo)
                                                ' The SegCC list is never cleared or refilled by
                                                ' this method.
                                                If cntrlGrp.name <> "Dev_LstSegCC" Then
                                                    ' BeginUpdate pauses repainting while the items are
                                                    ' replaced. The Finally makes sure EndUpdate runs
                                                    ' even if the query throws.
                                                    cntrlGrp.BeginUpdate()
                                                    Try
                                                    cntrlGrp.items.clear()
                                                    ' For "2wm" products, the Mercado list gets its own
                                                    ' query, which replaces the one built above.
                                                    If cntrlGrp.Name = "Dev_LstMercado" And UserInfo.Product.Substring(0, 3) = "2wm" Then 'Gestionamos el control de merecado
                                                        strSQL = "select * into #datosD from datos "
                                                        strSQL = strSQL + UserInfo.strUpdateModelos
                                                        ' This query keeps only the markets listed for the
                                                        ' current user, product and database in the online
                                                        ' user-market table, with the same product filters
                                                        ' applied. The product name is also used as the
                                                        ' bracketed database name. Single quotes in the user
                                                        ' values are doubled.
                                                        strSQL = strSQL + String.Format("SELECT DISTINCT s.mercado FROM #datosD d," & vbTab & "administracionOnline.dbo.usrMercadosOnline m,[{0}].dbo.SEG_ID_SEGMENTACIONES s WHERE M.iduser='{1}' AND M.passuser='{2}' AND M.Product='{3}' AND M.BbDd='{4}' and s.ID_SEG={5} and s.mercado=m.mercado and s.pricarid=d.pricarid {6} ORDER BY 1", UserInfo.Product, Replace(UserInfo.IdUser, "'", "''"), Replace(UserInfo.PassUser, "'", "''"), Replace(UserInfo.Product, "'", "''"), Replace(UserInfo.DataBase, "'", "''"), UserInfo.idSeg, WHERE)
                                                    End If
                                                    Dim ds As New DataSet
                                                    ' The result table is read by the name "Table", the
                                                    ' same name passed to MyReader.
                                                    ds = PELRAVEL_Base.WebDs.MyReader(strSQL, True, "<DB_PASSWORD>", "Table", UserInfo.DataBase)
                                                    If ds.Tables("Table").Rows.Count > 0 Then
                                                        For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                                                            Dim field0 As String = ds.Tables("Table").Rows(i).Item(0).ToString.Trim
                                                            Dim valorItem As Object
                                                            ' A value of "0" or an empty value is shown as "-".
                                                            ' Several such rows add several "-" items.
                                                            If field0 = "0" Or field0 = "" Then
                                                                valorItem = "-"
                                                            Else
                                                                valorItem = ds.Tables("Table").Rows(i).Item(0).ToString.Trim
                                                            End If

                                                            cntrlGrp.Items.Add(valorItem)
                                                        Next
                                                    End If
                                                    Finally
                                                        cntrlGrp.EndUpdate()
                                                    End Try

                                                    cntrlGrp.refresh()
                                                    cntrlGrp.refresh()
                                                End If
                                            Else
                                                ' A hidden or collapsed list is emptied, so it never
                                                ' keeps options from an earlier selection.
                                                cntrlGrp.items.clear()
                                            End If
                                        End If
                                    End If
                                Next cntrlGrp
                            End If
                        Next cntrl
                    End If
                Next
            Catch ex As Exception
                ' One handler covers the whole refill. Lists that were already refilled before the
                ' error keep their new items, and the later lists are left as they were.
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error rellenando combos: {0}{1}", Chr(13) + Chr(10), ex.Message), "Simmix", MessageBoxButtons.OK)
            End Try
            ' Runs after the Try, so the wait cursor is reset after both success and a reported
            ' error.
            Cursor.Current = Cursors.Default
        End If
    End Sub

End Class
