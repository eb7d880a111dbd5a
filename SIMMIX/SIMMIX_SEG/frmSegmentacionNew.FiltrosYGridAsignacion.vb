' Builds SQL filter text from the selections in the assignment list boxes, then uses it to refill
' those lists and the assignment grid. ComprobarFiltros turns each list's selected items into an
' "IN(...)" condition, stores it in the matching MyFiltros field and joins them all into one WHERE
' fragment. CargarListBox and CargarGridAsignacion take that fragment as MyFilters and add it to a
' batch that copies datos into #datosD and joins it with SEG_ID. The radio group rgSeg is read in
' all three methods: at index 1, each query is further limited to rows whose segment equals the
' literal '####'.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports NorraNix.Clases
Imports SIMMIX.Declaraciones

Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Filtros is an output parameter, and its incoming value is ignored. Every MyFiltros field is
    ''' reset first, so a list cleared since the last call leaves no stale condition in the
    ''' form-level structure.
    ''' </summary>
    Private Sub ComprobarFiltros(ByRef Filtros As String)
        'Aquí se comprobarán los filtros aplicados y se construirá la cadena que se va a utilizar en todos los consultas
        'de esta pantalla, asi cuando se asigne un rotulo a un grupo de versiones esto será tenido en cuenta y solo se
        'relacionarán con el rotulo las versiones que cumplan las condiciones de lo filtrado.

        MyFiltros.SinSegmento = ""
        MyFiltros.Mercado = ""
        MyFiltros.Tipo = ""
        MyFiltros.SubTipo = ""
        MyFiltros.Marca = ""
        MyFiltros.Modelo = ""
        MyFiltros.ModelYear = ""
        MyFiltros.SerieAnio = ""
        MyFiltros.SerieMes = ""
        MyFiltros.BodyType = ""
        MyFiltros.Nptas = ""
        MyFiltros.Traccion = ""
        MyFiltros.Fuel = ""
        MyFiltros.Emisiones = ""
        MyFiltros.CC = ""
        MyFiltros.NumCil = ""
        MyFiltros.CV = ""
        MyFiltros.Cambio = ""
        MyFiltros.Peso = ""
        MyFiltros.Precio = ""
        MyFiltros.Promocion = ""
        MyFiltros.Version = ""

        ' Index 1 puts both SEG and SUBSEG conditions at the head of the fragment. They apply even
        ' when no list has a selection.
        If rgSeg.SelectedIndex = 1 Then
            MyFiltros.SinSegmento = "SEG_ID.SEG='####' AND SEG_ID.SUBSEG='####' AND "
        Else
            MyFiltros.SinSegmento = "" 'Cadena que restringe la tabla, versiones ya asignadas
        End If


        ' aux collects one list's values as "v1,v2,". It is reset to "" after each block so that
        ' values from one list never leak into the next condition.
        Dim aux As String = ""

        ' Text columns are wrapped in single quotes, and inner quotes are doubled to keep the SQL
        ' literal intact. For example, selecting ES and PT gives aux "'ES','PT',". Removing the
        ' last comma then yields "SEG_ID.MERCADO IN('ES','PT') AND ".
        If Dev_lstAsigMercado.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigMercado.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigMercado.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Mercado = "SEG_ID.MERCADO IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        ' Segment and subsegment are qualified with SEG_ID, because the grid query also joins
        ' SUBSEG, which has columns with the same names.
        If Dev_lstAsigSegmento.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigSegmento.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigSegmento.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Tipo = "SEG_ID.SEG IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigSubsegmento.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigSubsegmento.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigSubsegmento.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.SubTipo = "SEG_ID.SUBSEG IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigMarca.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigMarca.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigMarca.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Marca = "MARCA IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigModelo.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigModelo.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigModelo.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Modelo = "MODELO IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        ' Model year is written without quotes, so its values reach SQL as bare numeric literals.
        ' The same applies to SerieAnio, NPtas, Emisiones, NumCil, CV, Peso, Precio and Promocion.
        If Dev_lstAsigModelYear.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigModelYear.SelectedItems.Count - 1
                aux &= Dev_lstAsigModelYear.SelectedItems(i).ToString & ","
            Next
            MyFiltros.ModelYear = "MODELYEAR IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigSerieAnio.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigSerieAnio.SelectedItems.Count - 1
                aux &= Dev_lstAsigSerieAnio.SelectedItems(i).ToString & ","
            Next
            MyFiltros.SerieAnio = "SERIEANIO IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        ' SerieMes is quoted, unlike SerieAnio, so its values are compared as text.
        If Dev_lstAsigSerieMes.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigSerieMes.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigSerieMes.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.SerieMes = "SERIEMES IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigBodytype.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigBodytype.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigBodytype.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.BodyType = "BODYTYPE IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigNPtas.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigNPtas.SelectedItems.Count - 1
                aux &= Dev_lstAsigNPtas.SelectedItems(i).ToString & ","
            Next
            MyFiltros.Nptas = "NPTAS IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigTraccion.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigTraccion.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigTraccion.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Traccion = "TRACCION IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigFuel.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigFuel.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigFuel.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Fuel = "FUEL IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigEmisiones.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigEmisiones.SelectedItems.Count - 1
                aux &= Dev_lstAsigEmisiones.SelectedItems(i).ToString & ","
            Next
            MyFiltros.Emisiones = "EMISIONES IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        ' CC is quoted as text, while NumCil and CV below are not.
        If Dev_lstAsigCC.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigCC.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigCC.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.CC = "CC IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigNumCil.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigNumCil.SelectedItems.Count - 1
                aux &= Dev_lstAsigNumCil.SelectedItems(i).ToString & ","
            Next
            MyFiltros.NumCil = "NUMCIL IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigCv.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigCv.SelectedItems.Count - 1
                aux &= Dev_lstAsigCv.SelectedItems(i).ToString & ","
            Next
            MyFiltros.CV = "CV IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigCambio.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigCambio.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigCambio.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Cambio = "CAMBIO IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigPeso.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigPeso.SelectedItems.Count - 1
                aux &= Dev_lstAsigPeso.SelectedItems(i).ToString & ","
            Next
            MyFiltros.Peso = "PESO IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigPrecio.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigPrecio.SelectedItems.Count - 1
                aux &= Dev_lstAsigPrecio.SelectedItems(i).ToString & ","
            Next
            MyFiltros.Precio = "PRECIO IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""


        If Dev_lstAsigPromocion.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigPromocion.SelectedItems.Count - 1
                aux &= Dev_lstAsigPromocion.SelectedItems(i).ToString & ","
            Next
            MyFiltros.Promocion = "PROMOCION IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If
        aux = ""

        If Dev_lstAsigVersion.SelectedItems.Count > 0 Then
            For i As Integer = 0 To Dev_lstAsigVersion.SelectedItems.Count - 1
                aux &= "'" & Dev_lstAsigVersion.SelectedItems(i).ToString.Replace("'", "''") & "',"
            Next
            MyFiltros.Version = "VERSION IN(" & aux.Remove(aux.Length - 1, 1) & ") AND "
        End If

        ' The fragments are joined in a fixed order, and each one ends with " AND ". With only
        ' MARCA 'X' selected, the result is "MARCA IN('X') AND ".
        Filtros = MyFiltros.SinSegmento & MyFiltros.Mercado & MyFiltros.Tipo & MyFiltros.SubTipo & MyFiltros.Marca & MyFiltros.Modelo & MyFiltros.ModelYear & MyFiltros.SerieAnio & MyFiltros.SerieMes & MyFiltros.BodyType & MyFiltros.Nptas & MyFiltros.Traccion & MyFiltros.Fuel & MyFiltros.Emisiones & MyFiltros.CC & MyFiltros.NumCil & MyFiltros.CV & MyFiltros.Cambio & MyFiltros.Peso & MyFiltros.Precio & MyFiltros.Promocion & MyFiltros.Version
        ' Removing the last four characters drops the trailing "AND " and leaves a single space.
        ' The example above becomes "MARCA IN('X') ". An empty string is left as is, which is how
        ' callers detect "no filter".
        If Filtros <> "" Then
            Filtros = Filtros.Remove(Filtros.Length - 4, 4)
        End If
    End Sub

    ''' <summary>
    ''' Refills each visible list box with the distinct values of its own column, restricted by
    ''' MyFilters, so the remaining choices match what is already filtered. Hidden lists are left
    ''' untouched.
    ''' </summary>
    Private Sub CargarListBox(ByVal MyFilters As String, ByVal ListBoxARellenar As List(Of DevExpress.XtraEditors.ListBoxControl))

        Dim Sql As String
        Dim CadenaSel As String = ""
        ' Processes pending window messages before the queries run, so the form can repaint first.
        Application.DoEvents()

        For Each lst In ListBoxARellenar
            If lst.Visible = True Then
                ' An empty filter ends the whole method at the first visible list. In that case no
                ' list is refilled, and all lists keep their current items and selections.
                If MyFilters.ToString = "" Then
                    Exit Sub
                End If
                ' The control name chooses the column to read. A list whose name is not listed
                ' here reuses the column chosen on the previous pass, or "" on the first pass.
                Select Case lst.Name
                    Case "Dev_lstAsigSegmento"
                        CadenaSel = "SEG"
                    Case "Dev_lstAsigSubsegmento"
                        CadenaSel = "SUBSEG"
                    Case "Dev_lstAsigMarca"
                        CadenaSel = "MARCA"
                    Case "Dev_lstAsigModelo"
                        CadenaSel = "MODELO"
                    Case "Dev_lstAsigModelYear"
                        CadenaSel = "MODELYEAR"
                    Case "Dev_lstAsigSerieAnio"
                        CadenaSel = "SERIEANIO"
                    Case "Dev_lstAsigSerieMes"
                        CadenaSel = "SERIEMES"
                    Case "Dev_lstAsigBodytype"
                        CadenaSel = "BODYTYPE"
                    Case "Dev_lstAsigNPtas"
                        CadenaSel = "NPTAS"
                    Case "Dev_lstAsigTraccion"
                        CadenaSel = "TRACCION"
                    Case "Dev_lstAsigFuel"
                        CadenaSel = "FUEL"
                    Case "Dev_lstAsigEmisiones"
                        CadenaSel = "EMISIONES"
                    Case "Dev_lstAsigCC"
                        CadenaSel = "CC"
                    Case "Dev_lstAsigNumCil"
                        CadenaSel = "NUMCIL"
                    Case "Dev_lstAsigCv"
                        CadenaSel = "CV"
                    Case "Dev_lstAsigCambio"
                        CadenaSel = "CAMBIO"
                    Case "Dev_lstAsigPeso"
                        CadenaSel = "PESO"
                    Case "Dev_lstAsigPrecio"
                        CadenaSel = "PRECIO"
                    Case "Dev_lstAsigPromocion"
                        CadenaSel = "PROMOCION"
                    Case "Dev_lstAsigVersion"
                        CadenaSel = "VERSION"
                End Select


                ' Each list gets its own batch. First, datos is copied into the temporary table
                ' #datosD.
                Sql = "select * into #datosD from datos "

                ' UserInfo.strUpdateModelos is placed between the copy and the select, in the same
                ' batch. Whatever it contains runs before #datosD is read.
                Sql &= UserInfo.strUpdateModelos

                ' MyFilters follows the join condition with " AND ". This is safe here because the
                ' empty case has already returned.
                Sql &= "SELECT DISTINCT " & CadenaSel & " FROM #datosD d,SEG_ID AS SEG_ID " &
                       " WHERE d.PRICARID=SEG_ID.PRICARID AND " & MyFilters & " AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " " &
                       " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "' "


                ' Repeats the '####' segment restriction for index 1. ComprobarFiltros also adds
                ' it to the filter, so the condition may appear twice, which does not change the
                ' rows.
                If rgSeg.SelectedIndex = 1 Then
                    Sql &= " AND SEG_ID.SEG='####'"
                End If

                Sql &= " ORDER BY " & CadenaSel


                ' The data source is cleared before items are added by hand, because Items cannot
                ' be edited while a data source is bound.
                lst.DataSource = Nothing

                ' BeginUpdate holds repainting until EndUpdate. Since the Catch below handles
                ' every Exception, EndUpdate is still reached after a read failure.
                lst.BeginUpdate()
                lst.Items.Clear()



                Dim rds As New DataSet
                ' A runtime error while reading is shown to the user, and the remaining lists are
                ' still refilled.
                Try
                    rds = PELRAVEL_Base.WebDs.MyReader(Sql, True, "ACCION_PLACEHOLDER", "Table", UserInfo.DataBase)

                    ' Only column 0 is read, and it is always the single DISTINCT column. Each
                    ' value is added as its string form.
                    If rds.Tables("Table").Rows.Count > 0 Then
                        For i As Integer = 0 To rds.Tables("Table").Rows.Count - 1
                            lst.Items.Add(rds.Tables("Table").Rows(i)(0).ToString)
                        Next
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error llenando lista " & CadenaSel & ": " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                lst.ValueMember = CadenaSel

                ' Clearing the selection means a refilled list adds no condition on the next
                ' ComprobarFiltros call until the user selects again.
                lst.SelectedIndex = -1
                lst.EndUpdate()

            End If
        Next
fin:
    End Sub

    ''' <summary>
    ''' Loads the assignment grid with versions joined to their segment and subsegment rows for the
    ''' current ID_SEG and IDUNICO. MyFilters may be empty, and todas lifts the 100-row cap.
    ''' </summary>
    Private Sub CargarGridAsignacion(ByVal MyFilters As String, ByVal todas As Boolean)

        Dim Sql As String

        Try

            ' The batch has the same shape as in CargarListBox: copy into #datosD, then
            ' strUpdateModelos, then the select. SUBSEG is matched on all four key columns (SEG,
            ' SUBSEG, ID_SEG, IDUNICO).
            Sql = "select * into #datosD from datos "

            Sql &= UserInfo.strUpdateModelos

            Sql &= "SELECT TOP 100 SEG_ID.MERCADO, SUBSEG.SEG as SEGMENTO, SUBSEG.SUBSEG as SUBSEGMENTO," &
                    "DATOS.MARCA, DATOS.MODELO, DATOS.VERSION," &
                    "DATOS.NUMCIL,DATOS.FUEL,DATOS.EMISIONES,DATOS.MODELYEAR,DATOS.SERIEANIO,DATOS.SERIEMES,DATOS.CC, DATOS.CV, DATOS.PESO," &
                    "DATOS.PRECIO, DATOS.PROMOCION, DATOS.EQUIPA, DATOS.TRACCION, DATOS.BODYTYPE, DATOS.NPTAS, DATOS.CAMBIO " &
                    "FROM #datosD DATOS, SUBSEG AS SUBSEG, SEG_ID AS SEG_ID " &
                    "WHERE DATOS.PRICARID = SEG_ID.PRICARID " &
                    "AND SEG_ID.SEG = SUBSEG.SEG " &
                    "AND SEG_ID.SUBSEG = SUBSEG.SUBSEG " &
                    "AND SEG_ID.ID_SEG = SUBSEG.ID_SEG " &
                    "AND SEG_ID.IDUNICO = SUBSEG.IDUNICO " &
                    "AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "' "

            ' When Product starts with "2wm", the whole batch is rebuilt with a smaller column set
            ' and renamed headers, such as NPTAS shown as CICLOS. Product must have at least three
            ' characters for Substring(0, 3).
            If UserInfo.Product.Substring(0, 3) = "2wm" Then
                Sql = "select * into #datosD from datos "

                Sql &= UserInfo.strUpdateModelos

                Sql &= "SELECT TOP 100 SEG_ID.MERCADO, SUBSEG.SEG as SEGMENTO, SUBSEG.SUBSEG as SUBSEGMENTO," &
                "DATOS.MARCA, DATOS.MODELO,DATOS.NPTAS as CICLOS, DATOS.NUMCIL,DATOS.CC, DATOS.CV,DATOS.EMISIONES,DATOS.SERIEANIO as [AÑO SER]," &
                "DATOS.SERIEMES as [MES SER],DATOS.PESO,DATOS.PRECIO, DATOS.PROMOCION " &
                "FROM #datosD DATOS, SUBSEG AS SUBSEG, SEG_ID AS SEG_ID " &
                "WHERE DATOS.PRICARID = SEG_ID.PRICARID " &
                "AND SEG_ID.SEG = SUBSEG.SEG " &
                "AND SEG_ID.SUBSEG = SUBSEG.SUBSEG " &
                "AND SEG_ID.ID_SEG = SUBSEG.ID_SEG " &
                "AND SEG_ID.IDUNICO = SUBSEG.IDUNICO " &
                "AND SEG_ID.ID_SEG=" & UserInfo.idSeg & " AND SEG_ID.IDUNICO='" & UserInfo.IdUnico & "' "
            End If

            ' The base query ends with "' ", so "AND " plus the fragment joins cleanly. An empty
            ' fragment adds nothing.
            If MyFilters <> "" Then
                Sql &= "AND " & MyFilters
            End If

            ' Here the '####' check is on SUBSEG.SEG, which must equal SEG_ID.SEG through the
            ' join.
            If rgSeg.SelectedIndex = 1 Then
                Sql &= " AND SUBSEG.SEG='####'"
            End If

            'Si se ha pedido ver todas, se elimina la expresión del SQL y se trae todo.
            If todas = True Then
                ' Replace works on the whole batch text. Both query variants contain "TOP 100"
                ' exactly once, so removing it returns every matching row.
                Sql = Replace(Sql, "TOP 100", "")
            End If

            Dim rds As New DataSet
            rds = PELRAVEL_Base.WebDs.MyReader(Sql, True, "ACCION_PLACEHOLDER", "Table", UserInfo.DataBase)

            ' The DataView wraps the returned table for binding. With TOP 100 still in place, its
            ' count is at most 100.
            Dim viewGrid As New DataView(rds.Tables("Table"))

            grdAsignacion.DataSource = viewGrid
            ' "#,0" formats the count with the current culture's group separator and no decimals.
            ' For example, 1234 rows give "1,234 versiones seleccionadas" under an English
            ' culture.
            gvAsignacion.ViewCaption = Format(viewGrid.Count, "#,0") & " versiones seleccionadas"
            ' Cell merging follows the form-level mostrarMezclados flag each time the grid is
            ' reloaded.
            gvAsignacion.OptionsView.AllowCellMerge = mostrarMezclados


            grdAsignacion.Visible = True

        Catch sql_ex As SqlClient.SqlException
            MessageBox.Show("Error llenando Grid de Asignación de Datos: " & sql_ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

End Class
End Namespace
