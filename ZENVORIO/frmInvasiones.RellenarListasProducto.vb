Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Declaraciones"


    ''' <summary>
    ''' Refills product filter lists in the order given by lstList, starting at the list after
    ''' senderName, or at senderName itself when beginInIt is True. Each refilled list gets the
    ''' distinct values of its column, filtered by the selections already made in the lists up to
    ''' and including the sender. Nothing runs while cargando is True.
    ''' </summary>
    Private Sub RellenarListasProducto(ByVal senderName As String, ByRef sender As Object, Optional ByVal beginInIt As Boolean = False)
        If cargando = False Then
            Dim strConsulta As String
            Dim strWhere As String
            Dim strListName As String
            Dim strColName As String
            Dim strColNameDB As String
            Dim strColNameReal As String
            Dim strColNameWhere As String
            Dim listas() As String
            Dim listasFiltradas() As String
            Dim lista
            Dim strlista As String

            ultimaConsulta = ""
            strConsulta = ""
            strlista = ""
            strWhere = ""
            strListName = ""
            strColName = ""
            strColNameDB = ""
            strColNameReal = ""
            ' Processes pending UI messages and repaints the sender before the queries start, so
            ' the user's click shows before the wait.
            Application.DoEvents()
            sender.Refresh()
            Try
                Cursor.Current = Cursors.WaitCursor

                ComprobarSelectores()

                ' lstList is a comma-separated list of control names whose order sets which lists
                ' count as earlier and which as later.
                listas = Split(lstList, ",")

                ' For the 2wm products, both licences and market are removed from the filtered
                ' list; for other products only market is removed. Replace needs the exact text
                ' "Dev_LstLicencias,Dev_LstMercado,", so a different order in lstList leaves the
                ' list as it was.
                If Declaraciones.UserInfo.Product = "2wm" Or Declaraciones.UserInfo.Product = "2wm_2012" Then
                    listasFiltradas = Split(Replace(lstList, "Dev_LstLicencias,Dev_LstMercado,", ""), ",")
                Else
                    listasFiltradas = Split(Replace(lstList, "Dev_LstMercado,", ""), ",")
                End If
                Dim var As String
                Dim i As Integer
                Dim encontradoReferencia As Boolean
                ' strConsulta is cleared at the start of each pass, so only the pass for the last
                ' entry of listasFiltradas decides the final filter. That pass skips only that
                ' entry's own column.
                For Each lista In listasFiltradas
                    strColName = lista
                    encontradoReferencia = False
                    strConsulta = ""
                    For Each elemento As String In listas
                        ' Filters build up over listas from the start until senderName is reached.
                        ' The sender's own selection is included, because the match check comes
                        ' after the Select Case.
                        If strColName <> elemento And encontradoReferencia = False Then
                            ' Drops the seven-character "Dev_Lst" prefix, so "Dev_LstMarca"
                            ' becomes "MARCA". A shorter name would throw here, and the outer
                            ' Catch would handle it. Each Var_* holds a ready-made comma list
                            ' placed inside IN(...), and an empty value adds no condition.
                            Select Case UCase(elemento.Substring(7, elemento.Length - 7))
                                Case "LICENCIAS"
                                    ' Licences filter the bodytype column, the same column the
                                    ' BODYTYPE case uses.
                                    If Declaraciones.VarProducto.Var_Licencias = "" Then
                                    Else
                                        strConsulta = strConsulta & "and bodytype in(" & Declaraciones.VarProducto.Var_Licencias & ") "
                                    End If
                                Case "MERCADO"
                                    If Declaraciones.VarProducto.Var_Mercado = "" Then
                                    Else
                                        ' Mercado is the only column qualified with
                                        ' SEG_ID_SEGMENTACIONES, because the main query joins that
                                        ' table to #datosD.
                                        strConsulta = strConsulta & "and SEG_ID_SEGMENTACIONES.mercado in(" & Declaraciones.VarProducto.Var_Mercado & ") "
                                    End If
                                Case "SEGMENTO"
                                    If Declaraciones.VarProducto.Var_Seg = "" Then
                                    Else
                                        strConsulta = strConsulta & "and seg in(" & Declaraciones.VarProducto.Var_Seg & ") "
                                    End If
                                Case "SUBSEGMENTO"
                                    If Declaraciones.VarProducto.Var_SubSeg = "" Then
                                    Else
                                        strConsulta = strConsulta & "and subseg in(" & Declaraciones.VarProducto.Var_SubSeg & ") "
                                    End If
                                Case "MARCA"
                                    If Declaraciones.VarProducto.Var_Marca = "" Then
                                    Else
                                        strConsulta = strConsulta & "and marca in(" & Declaraciones.VarProducto.Var_Marca & ") "
                                    End If
                                Case "MODELO"
                                    If Declaraciones.VarProducto.Var_Modelo = "" Then
                                    Else
                                        strConsulta = strConsulta & "and modelo in(" & Declaraciones.VarProducto.Var_Modelo & ") "
                                    End If
                                Case "MODELYEAR"
                                    If Declaraciones.VarProducto.Var_ModelYear = "" Then
                                    Else
                                        strConsulta = strConsulta & "and modelyear in(" & Declaraciones.VarProducto.Var_ModelYear & ") "
                                    End If
                                Case "SERIEANIO"
                                    If Declaraciones.VarProducto.Var_SerieAnio = "" Then
                                    Else
                                        strConsulta = strConsulta & "and serieanio in(" & Declaraciones.VarProducto.Var_SerieAnio & ") "
                                    End If
                                Case "SERIEMES"
                                    If Declaraciones.VarProducto.Var_SerieMes = "" Then
                                    Else
                                        strConsulta = strConsulta & "and seriemes in(" & Declaraciones.VarProducto.Var_SerieMes & ") "
                                    End If
                                Case "BODYTYPE"
                                    If Declaraciones.VarProducto.Var_BodyType = "" Then
                                    Else
                                        strConsulta = strConsulta & "and bodytype in(" & Declaraciones.VarProducto.Var_BodyType & ") "
                                    End If
                                Case "NPTAS"
                                    If Declaraciones.VarProducto.Var_NPtas = "" Then
                                    Else
                                        strConsulta = strConsulta & "and nptas in(" & Declaraciones.VarProducto.Var_NPtas & ") "
                                    End If
                                Case "TRACCION"
                                    If Declaraciones.VarProducto.Var_Traccion = "" Then
                                    Else
                                        strConsulta = strConsulta & "and traccion in(" & Declaraciones.VarProducto.Var_Traccion & ") "
                                    End If
                                Case "FUEL"
                                    If Declaraciones.VarProducto.Var_Fuel = "" Then
                                    Else
                                        strConsulta = strConsulta & "and fuel in(" & Declaraciones.VarProducto.Var_Fuel & ") "
                                    End If
                                Case "EMISIONES"
                                    If Declaraciones.VarProducto.Var_Emisiones = "" Then
                                    Else
                                        strConsulta = strConsulta & "and emisiones in(" & Declaraciones.VarProducto.Var_Emisiones & ") "
                                    End If
                                Case "CC"
                                    If Declaraciones.VarProducto.Var_CC = "" Then
                                    Else
                                        strConsulta = strConsulta & "and cc in(" & Declaraciones.VarProducto.Var_CC & ") "
                                    End If
                                Case "NUMCIL"
                                    If Declaraciones.VarProducto.Var_NumCil = "" Then
                                    Else
                                        strConsulta = strConsulta & "and numcil in(" & Declaraciones.VarProducto.Var_NumCil & ") "
                                    End If
                                Case "CV"
                                    If Declaraciones.VarProducto.Var_CV = "" Then
                                    Else
                                        strConsulta = strConsulta & "and cv in(" & Declaraciones.VarProducto.Var_CV & ") "
                                    End If
                                Case "CAMBIO"
                                    If Declaraciones.VarProducto.Var_Cambio = "" Then
                                    Else
                                        strConsulta = strConsulta & "and cambio in(" & Declaraciones.VarProducto.Var_Cambio & ") "
                                    End If
                                Case "PESO"
                                    If Declaraciones.VarProducto.Var_Peso = "" Then
                                    Else
                                        strConsulta = strConsulta & "and peso in(" & Declaraciones.VarProducto.Var_Peso & ") "
                                    End If
                                Case "PRECIO"
                                    If Declaraciones.VarProducto.Var_Precio = "" Then
                                    Else
                                        strConsulta = strConsulta & "and precio in(" & Declaraciones.VarProducto.Var_Precio & ") "
                                    End If
                                Case "PROMOCION"
                                    If Declaraciones.VarProducto.Var_Promocion = "" Then
                                    Else
                                        strConsulta = strConsulta & "and promocion in(" & Declaraciones.VarProducto.Var_Promocion & ") "
                                    End If
                                ' SEGCC adds nothing inside the loop; its condition is appended
                                ' once after the loop from Var_SEG_CC.
                                Case "SEGCC"
                            End Select
                        End If
                        If senderName = elemento Then
                            encontradoReferencia = True
                            Exit For
                        End If
                    Next
                Next
                ' Var_SEG_CC is a complete condition, not an IN list, so only "and " is put in
                ' front of it.
                If Not Declaraciones.VarProducto.Var_SEG_CC = "" Then _
                    strConsulta = strConsulta & "and " & Declaraciones.VarProducto.Var_SEG_CC
                ' var names the first list to refill. If senderName is the last entry and
                ' beginInIt is False, listas(i + 1) is out of range, and the Catch shows the
                ' error. If senderName is not in listas, var stays empty and no list is matched
                ' below.
                var = ""
                For i = 0 To UBound(listas)
                    If senderName = listas(i) Then
                        If beginInIt Then
                            var = listas(i)
                        Else
                            var = listas(i + 1)
                        End If
                        Exit For
                    End If
                Next

                ' Once var is reached, the flag stays True, so var and every list after it in
                ' listas are refilled in that order.
                Dim encontradoReferencia2 = False
                encontradoReferencia2 = False
                For Each elemento As String In listas
                    If elemento = var Then encontradoReferencia2 = True
                    If encontradoReferencia2 Then
                        ' Only ListBoxControls placed directly inside a GroupControl on
                        ' Dev_TabProducto are found. The types are matched by their full name
                        ' string, and the control names are compared without regard to case.
                        For Each ctr As Object In Dev_TabProducto.Controls
                            If ctr.GetType().ToString = "DevExpress.XtraEditors.GroupControl" Then
                                For Each ctr2 As Object In ctr.Controls
                                    If ctr2.GetType().ToString = "DevExpress.XtraEditors.ListBoxControl" Then
                                        If ctr2.name.toupper = elemento.ToUpper Then
                                            ' A hidden list, or one 10 pixels high or less, is
                                            ' cleared instead of queried.
                                            If ctr2.visible And ctr2.Height > 10 Then
                                                strColNameReal = ctr2.Name.Substring(7, ctr2.Name.Length - 7)
                                                ' strColNameReal is what the query selects and
                                                ' strColNameDB is what it groups and orders by. For
                                                ' Dev_LstCV this gives "SELECT cast(CV as char) ...
                                                ' group by CV order by CV", so the values show as
                                                ' text but sort as numbers. Segmento and Subsegmento
                                                ' map to the Seg and Subseg columns.
                                                Select Case UCase(strColNameReal)
                                                    Case "SEGMENTO"
                                                        strColNameReal = "Seg"
                                                        strColNameDB = strColNameReal
                                                    Case "SUBSEGMENTO"
                                                        strColNameReal = "Subseg"
                                                        strColNameDB = strColNameReal
                                                    Case "MODELYEAR", "NPTAS", "EMISIONES", "CC", "NUMCIL", "CV", "PESO", "PRECIO", "PROMOCION"
                                                        'Modelo Cuantitativo
                                                        strColNameDB = strColNameReal
                                                        strColNameReal = "cast(" & strColNameReal & " as char)"
                                                    ' A list name spelled with Ñ maps to the SerieAnio
                                                    ' column. The filter switch above looks for
                                                    ' "SERIEANIO".
                                                    Case "SERIEAÑO"
                                                        strColNameDB = "SerieAnio"
                                                        strColNameReal = "cast(SerieAnio as char)"
                                                    Case Else
                                                        strColNameDB = strColNameReal
                                                End Select

                                                strWhere = ""
                                                ' The batch copies datos into the temporary table
                                                ' #datosD and inserts UserInfo.strUpdateModelos
                                                ' after it. It then selects the column from #datosD
                                                ' joined to SEG_ID_SEGMENTACIONES for the current
                                                ' idSeg. strConsulta starts with "and", so it
                                                ' follows the ID_SEG condition directly.
                                                strWhere = "select * into #datosD from datos "
                                                strWhere = strWhere & Declaraciones.UserInfo.strUpdateModelos
                                                strWhere = strWhere & " SELECT " & strColNameReal & " FROM #datosD DATOS,SEG_ID_SEGMENTACIONES WHERE DATOS.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID  and SEG_ID_SEGMENTACIONES.ID_SEG=" & Declaraciones.UserInfo.idSeg & " " & strConsulta & " group by " & strColNameDB & " order by " & strColNameDB
                                                ' Dev_LstSegCC keeps its contents no matter which
                                                ' list triggered the refill.
                                                If Not ctr2.name = "Dev_LstSegCC" Then 'Si estoy en segcc no debe refrescarse según la lista en la que esté
                                                    ' BeginUpdate is paired with EndUpdate in Finally,
                                                    ' so the list is unlocked even when the query
                                                    ' throws. The exception then reaches the outer
                                                    ' Catch.
                                                    ctr2.BeginUpdate()
                                                    Try
                                                    ctr2.items.clear()

                                                    ' For the 2wm products, the market list replaces the
                                                    ' general query. It keeps only markets that have a
                                                    ' row in usrMercadosOnline for the current user,
                                                    ' password, product and database. The product name
                                                    ' is used as a bracketed database name, so "]" is
                                                    ' doubled, and the text values have their quotes
                                                    ' doubled.
                                                    If ctr2.Name = "Dev_LstMercado" And (Declaraciones.UserInfo.Product = "2wm" Or Declaraciones.UserInfo.Product = "2wm_2012") Then
                                                        'Se han modificado la consulta para que los mercados no salgan cruzados.
                                                        strWhere = "select * into #datosD from datos "
                                                        strWhere = strWhere & Declaraciones.UserInfo.strUpdateModelos
                                                        strWhere = strWhere & "SELECT DISTINCT s.mercado FROM #datosD d," & vbTab & "administracionOnline.dbo.usrMercadosOnline m,[" & Replace(Declaraciones.UserInfo.Product, "]", "]]") & "].dbo.SEG_ID_SEGMENTACIONES s WHERE M.iduser='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' AND M.passuser='" & Replace(Declaraciones.UserInfo.PassUser, "'", "''") & "' AND M.Product='" & Replace(Declaraciones.UserInfo.Product, "'", "''") & "' AND M.BbDd='" & Replace(Declaraciones.UserInfo.DataBase, "'", "''") & "' and s.ID_SEG=" & Declaraciones.UserInfo.idSeg & " and s.mercado=m.mercado and s.pricarid=d.pricarid " & strConsulta & " ORDER BY 1"
                                                    End If

                                                    Dim dsConsulta As New DataSet
                                                    ' The first column of each returned row becomes a
                                                    ' list item, in the order the query returns them.
                                                    dsConsulta = PELRAVEL_Base.WebDs.MyReader(strWhere, True, "<READER_PASSWORD>", "Table", Declaraciones.UserInfo.DataBase)
                                                    If dsConsulta.Tables("Table").Rows.Count > 0 Then
                                                        For index As Integer = 0 To dsConsulta.Tables("Table").Rows.Count - 1
                                                            strColName = dsConsulta.Tables("Table").Rows(index).Item(0).ToString.Trim
                                                            ' Empty values show as "-", and so do values of "0"
                                                            ' after trimming. A NULL also becomes "" through
                                                            ' ToString, so it shows as "-" too.
                                                            If strColName = "0" Or strColName = "" Then
                                                                strColName = "-"
                                                            End If
                                                            ctr2.Items.Add(strColName)
                                                        Next
                                                    End If
                                                    Finally
                                                        ctr2.EndUpdate()
                                                    End Try
                                                    ctr2.refresh()
                                                End If
                                            Else
                                                ' Only hidden or collapsed lists are cleared here.
                                                ' Their earlier selections no longer have matching
                                                ' items.
                                                ctr2.items.clear()
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next

            Catch ex As Exception
                ' One failure stops the rest of the refill and shows ex.Message. Lists refilled
                ' before the failure keep their new items.
                DevExpress.XtraEditors.XtraMessageBox.Show("Error rellenando combos: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            End Try
            ' Runs after the Catch as well, so the wait cursor is reset on both success and
            ' failure.
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Reloads the lists that depend on the segmentation in a fixed order: licences and markets
    ''' first, then the later product lists, then DesmarcarListasDesdeSegmento. Nothing runs while
    ''' cargando is True.
    ''' </summary>
    Private Sub CargarSegmentacion()
        If cargando = False Then
            CargarLicencias()
            CargarMercados()
            ' With beginInIt left False, refilling starts at the list after Dev_LstMercado in
            ' lstList. The market list itself is left to CargarMercados.
            RellenarListasProducto("Dev_LstMercado", Dev_LstMercado)
            DesmarcarListasDesdeSegmento(True)
        End If
    End Sub


#End Region

End Class
