Imports System.Data.OleDb

Imports DevExpress.XtraPivotGrid

Partial Module Funciones

    ''' <summary>
    ''' Fills only FromP and WhereP, and leaves SelectP and GroupP untouched. FromP joins the
    ''' segmentation table to the temporary #datosD on PRICARID, limited to the current user's
    ''' segmentation id. #datosD must therefore already exist in the same SQL Server session when
    ''' the text runs. WhereP gets one IN clause per non-empty product list, each ending in "and",
    ''' and the tail is trimmed at the end.
    ''' </summary>
    Private Sub ConstruirP(ByRef SelectP As String, ByRef FromP As String, ByRef WhereP As String, ByRef GroupP As String)

        FromP = "from " & "SEG_ID_SEGMENTACIONES " & " inner join #datosD datos on SEG_ID_SEGMENTACIONES.PRICARID=datos.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & " "

        WhereP = "where "

        ' The licence list is matched against the bodytype column, so it and Var_BodyType below
        ' can both restrict bodytype in the same query.
        If VarProducto.Var_Licencias <> "" Then WhereP = WhereP & " bodytype in (" & VarProducto.Var_Licencias & ") and "
        ' Channels filter only when brand channels are switched on for the user, a brand channel
        ' list exists and a channel selection was made.
        If CBool(UserInfo.UsarCanalesMarca) And Not String.IsNullOrEmpty(UserInfo.CanalesMarca) AndAlso Not String.IsNullOrEmpty(VarCanales.Var_Canales) Then WhereP = WhereP & " canales in (" & VarCanales.Var_Canales & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Mercado) Then WhereP = WhereP & " mercado in (" & VarProducto.Var_Mercado & ") and "
        ' Var_SEG_CC is appended as a ready-made condition rather than wrapped in an IN list, so
        ' it must already be a complete SQL condition on its own.
        If Not String.IsNullOrEmpty(VarProducto.Var_SEG_CC) Then
            WhereP = WhereP & VarProducto.Var_SEG_CC & " and "
        End If
        If Not String.IsNullOrEmpty(VarProducto.Var_Seg) Then WhereP = WhereP & " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        If Not String.IsNullOrEmpty(VarProducto.Var_SubSeg) Then WhereP = WhereP & " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        ' From here on the clauses end in "and" with no trailing space, but each clause starts
        ' with a space, so the words stay apart.
        If Not String.IsNullOrEmpty(VarProducto.Var_Marca) Then WhereP = WhereP & " marca in (" & VarProducto.Var_Marca & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Modelo) Then WhereP = WhereP & " modelo in (" & VarProducto.Var_Modelo & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_ModelYear) Then WhereP = WhereP & " modelyear in (" & VarProducto.Var_ModelYear & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_SerieAnio) Then WhereP = WhereP & " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_SerieMes) Then WhereP = WhereP & " seriemes in (" & VarProducto.Var_SerieMes & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_BodyType) Then WhereP = WhereP & " bodytype in (" & VarProducto.Var_BodyType & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_NPtas) Then WhereP = WhereP & " nptas in (" & VarProducto.Var_NPtas & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Traccion) Then WhereP = WhereP & " traccion in (" & VarProducto.Var_Traccion & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Fuel) Then WhereP = WhereP & " fuel in (" & VarProducto.Var_Fuel & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_CC) Then WhereP = WhereP & " CC in (" & VarProducto.Var_CC & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_NumCil) Then WhereP = WhereP & " numcil in (" & VarProducto.Var_NumCil & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_CV) Then WhereP = WhereP & " CV in (" & VarProducto.Var_CV & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Cambio) Then WhereP = WhereP & " cambio in (" & VarProducto.Var_Cambio & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Peso) Then WhereP = WhereP & " peso in (" & VarProducto.Var_Peso & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Precio) Then WhereP = WhereP & " precio in (" & VarProducto.Var_Precio & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Promocion) Then WhereP = WhereP & " promocion in (" & VarProducto.Var_Promocion & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Emisiones) Then WhereP = WhereP & " emisiones in (" & VarProducto.Var_Emisiones & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Version) Then WhereP = WhereP & " version in (" & VarProducto.Var_Version & ") and"

        ' Six characters means only "where " is left, so no filter applied and the clause is
        ' dropped entirely. Otherwise the last four characters go: for "... (1,2) and" that
        ' removes " and", and for "... (1,2) and " it removes "and ". Either ending leaves a valid
        ' condition.
        If Len(WhereP) = 6 Then
            WhereP = ""
        Else
            WhereP = Left(WhereP, Len(WhereP) - 4)
        End If
    End Sub

    ''' <summary>
    ''' Builds a two-level query that splits the mmes measure into the chosen brand and the rest.
    ''' SelectEfectividad ends with "from (" plus the inner select, and GroupEfectividad begins with
    ''' ") a ". Whatever the caller places between the two becomes the body of derived table a.
    ''' Shares SelectG, WhereG and GroupG with the rest of the module and changes all three. Returns
    ''' False, after a warning, when a needed band or grouping definition is empty.
    ''' </summary>
    Private Function ConstruirEfectividad(ByVal MatrizDim As Object, ByVal MarcaEfectividad As String, ByRef SelectEfectividad As String, ByRef GroupEfectividad As String) As Boolean
        Dim SelectTemp As String
        Dim TramoAux As String

        SelectEfectividad = ""
        GroupEfectividad = ""

        ' The module-level SelectG, WhereG and GroupG are reset before the dimension step, so text
        ' from an earlier query cannot carry over.
        SelectG = ""
        WhereG = ""

        GroupG = "group by "

        ' If the dimension step fails, the function stops at once with both outputs still empty.
        If Not ContruirSelectGFromDimensiones(MatrizDim) Then
            ConstruirEfectividad = False
            Exit Function
        End If

        ' The outer column list starts as whatever SelectG holds after the dimension step.
        SelectEfectividad = SelectG

        SelectTemp = ""
        Dim esMatricul As Boolean = is_Matricul("")
        Dim esVO As Boolean = is_VO("")
        Dim esVentas As Boolean = is_Ventas("")

        ' Single quotes in the brand are doubled so the brand can sit inside the SQL string
        ' literals below.
        Dim MarcaSql As String = Replace(MarcaEfectividad, "'", "''")

        ' For registration, used-vehicle and sales measures, the inner select turns each group's
        ' summed mmes into two columns. A group of brand 'X' with a total of 10 gives marca=10,
        ' resto=0, and any other brand gives marca=0, resto=10. For other measures SelectTemp
        ' stays empty.
        If esMatricul Or esVO Or esVentas Then
            SelectTemp = " Select marca=case when marca='" & MarcaSql & "' then sum(mmes) else 0 end," &
                    "resto=case when marca<>'" & MarcaSql & "' then sum(mmes) else 0 end,"
        End If

        ' Consumption and average-spend columns go into the select here and into GroupG just
        ' below, under the same conditions and in the same order, so every extra plain column is
        ' also a grouping column.
        If (is_ConsumoMed() Or is_GastoMedioMed()) Then SelectEfectividad &= "TotalConsumo,"
        If (is_GastoMedioMed()) Then
            ' fuel and the date columns are added only when the dimensions do not already supply
            ' them, so the same column is never listed twice.
            If (Not is_Fuel()) Then SelectEfectividad &= "fuel,"
            If (Not is_AñoMes() And Not is_Mes() And Not is_Año()) Then SelectEfectividad &= "strAnio,strMes,fecha,"
        End If


        If (is_ConsumoMed() Or is_GastoMedioMed()) Then GroupG &= "TotalConsumo,"
        If (is_GastoMedioMed()) Then
            If (Not is_Fuel()) Then GroupG &= "fuel,"
            If (Not is_AñoMes() And Not is_Mes() And Not is_Año()) Then GroupG &= "strAnio,strMes,fecha,"
        End If


        ' Removes the final character so the list does not end in a comma; each append above ends
        ' in one.
        If SelectEfectividad.Length > 0 Then SelectEfectividad = Left(SelectEfectividad, SelectEfectividad.Length - 1)

        ' GroupEfectividad is a copy, so the band renames below touch only the outer grouping
        ' while GroupG keeps the raw column names.
        GroupEfectividad = GroupG

        'Sustituimos los tramos
        TramoAux = ""

        'Cilindrada
        If is_Cilindrada() Then
            ' FillSqlTramos returns the band expression for the column. If it comes back empty the
            ' query cannot be built, so the user is warned and False is returned. Otherwise every
            ' copy of that expression in the outer select becomes the name trCCAg. cc in the group
            ' list is renamed in each of its three spellings: after a space and before a comma,
            ' after a comma, or right after "by". The matching is case-sensitive, so "group by
            ' marca, cc," becomes "group by marca, trCCAg,".
            TramoAux = frmTramos.FillSqlTramos("CC")
            If TramoAux = "" Then
                MsgBox("No hay tramos de cilindrada", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trCCAg")
                GroupEfectividad = GroupEfectividad.Replace(" cc,", " trCCAg,")
                GroupEfectividad = GroupEfectividad.Replace(",cc", ",trCCAg")
                GroupEfectividad = GroupEfectividad.Replace("by cc", "by trCCAg")
            End If
        End If

        'Potencia
        If is_Potencia() Then
            ' Follows the same pattern as the displacement bands, mapping cv to trCVAg.
            TramoAux = frmTramos.FillSqlTramos("CV")
            If TramoAux = "" Then
                MsgBox("No hay tramos de potencia", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trCVAg")
                GroupEfectividad = GroupEfectividad.Replace(" cv,", " trCVAg,")
                GroupEfectividad = GroupEfectividad.Replace(",cv", ",trCVAg")
                GroupEfectividad = GroupEfectividad.Replace("by cv", "by trCVAg")
            End If
        End If

        'Peso
        If is_Peso() Then
            ' Weight bands follow the same steps and are renamed to trPesoAg.
            TramoAux = frmTramos.FillSqlTramos("PESO")
            If TramoAux = "" Then
                MsgBox("No hay tramos de peso", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trPesoAg")
                GroupEfectividad = GroupEfectividad.Replace(" peso,", " trPesoAg,")
                GroupEfectividad = GroupEfectividad.Replace(",peso", ",trPesoAg")
                GroupEfectividad = GroupEfectividad.Replace("by peso", "by trPesoAg")
            End If
        End If

        'Precio
        If is_Precio() Then
            ' Price bands are renamed to trPrecioAg in the same way.
            TramoAux = frmTramos.FillSqlTramos("PRECIO")
            If TramoAux = "" Then
                MsgBox("No hay tramos de precio", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trPrecioAg")
                GroupEfectividad = GroupEfectividad.Replace(" precio,", " trPrecioAg,")
                GroupEfectividad = GroupEfectividad.Replace(",precio", ",trPrecioAg")
                GroupEfectividad = GroupEfectividad.Replace("by precio", "by trPrecioAg")
            End If
        End If

        'Promoción
        If is_Promocion() OrElse is_PrecioDesc() Then
            ' Both the promotion and the discounted-price dimensions use the promotion band
            ' definition, and both end up under the single name trPrecioDescAg.
            TramoAux = frmTramos.FillSqlTramos("PROMOCIÓN")
            If TramoAux = "" Then
                MsgBox("No hay tramos de promoción", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trPrecioDescAg")
                GroupEfectividad = GroupEfectividad.Replace(" promocion,", " trPrecioDescAg,")
                GroupEfectividad = GroupEfectividad.Replace(",promocion", ",trPrecioDescAg")
                GroupEfectividad = GroupEfectividad.Replace("by promocion", "by trPrecioDescAg")
            End If
        End If

        'Emisiones
        If is_Emisiones() Then
            ' Emission bands become trEmisionesAg through the same three replacements.
            TramoAux = frmTramos.FillSqlTramos("EMISIONES")
            If TramoAux = "" Then
                MsgBox("No hay tramos de emisones", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trEmisionesAg")
                GroupEfectividad = GroupEfectividad.Replace(" emisiones,", " trEmisionesAg,")
                GroupEfectividad = GroupEfectividad.Replace(",emisiones", ",trEmisionesAg")
                GroupEfectividad = GroupEfectividad.Replace("by emisiones", "by trEmisionesAg")
            End If
        End If

        'Agrupados
        'Canales
        If is_AgrupadoCanales() Then
            ' Channel groupings come from FillSqlAgrupados rather than the band form, but they are
            ' applied the same way and renamed to trCanalesAg.
            TramoAux = frmAgrupados.FillSqlAgrupados("CANALES")
            If TramoAux = "" Then
                MsgBox("No hay agrupados de canales", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trCanalesAg")
                ' When plain channels and grouped channels are both dimensions, only the first
                ' "canales" in the group list is renamed, so the raw column stays as well. InStr
                ' is 1-based, so idx - 1 is the 0-based start. For "group by canales,canales", idx
                ' is 10, the word is cut at 9 and trCanalesAg is inserted there, giving "group by
                ' trCanalesAg,canales". This relies on the name being present in the list.
                If GenerarCubos.isCanalesAndAgrupadoCanales() Then
                    Dim idx As Integer = InStr(GroupEfectividad, "canales")
                    GroupEfectividad = GroupEfectividad.Remove(idx - 1, Len("canales"))
                    GroupEfectividad = GroupEfectividad.Substring(0, idx - 1) + "trCanalesAg" + GroupEfectividad.Substring(idx - 1, GroupEfectividad.Length - idx + 1)
                Else
                    GroupEfectividad = GroupEfectividad.Replace(" canales,", " trCanalesAg,")
                    GroupEfectividad = GroupEfectividad.Replace(",canales", ",trCanalesAg")
                    GroupEfectividad = GroupEfectividad.Replace("by canales", "by trCanalesAg")
                End If
            End If
        End If

        'Subcanales
        If is_AgrupadoSubCanales() Then
            TramoAux = frmAgrupados.FillSqlAgrupados("SUBCANALES")
            If TramoAux = "" Then
                MsgBox("No hay agrupados de Subcanales", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trSubCanalesAg")
                ' Subchannels use the same first-match rename, but the search is for the
                ' upper-case text SUBCANAL.
                If GenerarCubos.isCanalesAndAgrupadoSubCanales() Then
                    Dim idx As Integer = InStr(GroupEfectividad, "SUBCANAL")
                    GroupEfectividad = GroupEfectividad.Remove(idx - 1, Len("SUBCANAL"))
                    GroupEfectividad = GroupEfectividad.Substring(0, idx - 1) + "trSubCanalesAg" + GroupEfectividad.Substring(idx - 1, GroupEfectividad.Length - idx + 1)
                Else
                    ' Unlike the other blocks, this search has no leading space, so the
                    ' replacement adds the space instead.
                    GroupEfectividad = GroupEfectividad.Replace("SUBCANAL,", " trSubCanalesAg,")
                    GroupEfectividad = GroupEfectividad.Replace(",SUBCANAL", ",trSubCanalesAg")
                    GroupEfectividad = GroupEfectividad.Replace("by SUBCANAL", "by trSubCanalesAg")
                End If

            End If
        End If

        'Bodytype
        If is_AgrupadoBodyType() Then
            TramoAux = frmAgrupados.FillSqlAgrupados("BODYTYPE")
            If TramoAux = "" Then
                MsgBox("No hay agrupados de body type", MsgBoxStyle.Exclamation, "Simmix")
                ConstruirEfectividad = False
                Exit Function
            Else
                SelectEfectividad = SelectEfectividad.Replace(TramoAux, "trBodyTypeAg")
                ' Applies the same first-occurrence rename for body type when both the raw and the
                ' grouped body type are chosen.
                If GenerarCubos.isBodyTypeAndAgrupadoBodyType() Then
                    Dim idx As Integer = InStr(GroupEfectividad, "bodyType")
                    GroupEfectividad = GroupEfectividad.Remove(idx - 1, Len("bodyType"))
                    GroupEfectividad = GroupEfectividad.Substring(0, idx - 1) + "trBodyTypeAg" + GroupEfectividad.Substring(idx - 1, GroupEfectividad.Length - idx + 1)
                Else
                    GroupEfectividad = GroupEfectividad.Replace(" bodyType,", " trBodyTypeAg,")
                    GroupEfectividad = GroupEfectividad.Replace(",bodyType", ",trBodyTypeAg")
                    GroupEfectividad = GroupEfectividad.Replace("by bodyType", "by trBodyTypeAg")
                End If
            End If
        End If

        'Territorio
        If agrTerritorio <> "" Then
            ' agtr is added to both lists, with a separating comma only when the list is non-empty
            ' and does not already end in one.
            If SelectEfectividad = "" OrElse SelectEfectividad.LastIndexOf(",") = SelectEfectividad.Length - 1 Then
                SelectEfectividad = SelectEfectividad & "agtr "
            Else
                SelectEfectividad = SelectEfectividad & ",agtr "
            End If

            If GroupEfectividad = "" OrElse GroupEfectividad.LastIndexOf(",") = GroupEfectividad.Length - 1 Then
                GroupEfectividad = GroupEfectividad & "agtr "
            Else
                GroupEfectividad = GroupEfectividad & ",agtr "
            End If
        End If


        'Generamos la consulta
        If SelectEfectividad.Substring(0, 1) = "," Then
            ' The comma check avoids a double comma when the column list already starts with one.
            ' The outer query sums the inner marca, resto and mmes columns over the derived table.
            SelectEfectividad = "Select sum(marca) as marca,sum(resto) as resto,sum(mmes) as mmes" & SelectEfectividad & " from (" & SelectTemp

        Else
            SelectEfectividad = "Select sum(marca) as marca,sum(resto) as resto,sum(mmes) as mmes," & SelectEfectividad & " from (" & SelectTemp
        End If

        ' Removes the word Select from the shared SelectG so it can be reused as a bare column
        ' list; the match is case-sensitive.
        SelectG = SelectG.Replace("Select", "")
        ' Closes the derived table opened by the "from (" at the end of SelectEfectividad.
        GroupEfectividad = ") a " & GroupEfectividad
        ' Drops a trailing comma left by the extra grouping columns appended above.
        If GroupEfectividad.LastIndexOf(",") = GroupEfectividad.Length - 1 Then
            GroupEfectividad = GroupEfectividad.Substring(0, GroupEfectividad.Length - 1)
        End If
        ' The inner select tests marca outside its SUM, so marca has to be a grouping column of
        ' the inner query.
        GroupG = GroupG & ",marca"
        ConstruirEfectividad = True
    End Function

    ''' <summary>
    ''' Builds the sales-by-territory query into its ByRef arguments, which shadow the module fields
    ''' of the same names, and always returns True. The select and group lists repeat the same
    ''' non-aggregated expressions word for word, because SQL Server requires each selected
    ''' expression to appear in GROUP BY.
    ''' </summary>
    Private Function ConstruirGVentas(ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String) As Boolean

        SelectG = "Select region_territ,zona_territ,conc_territ, "

        ' conc_territ holds a code and a name separated by '|'. For 'A12|Norte', CHARINDEX is 4,
        ' LEFT takes 3 characters to give 'A12', and RIGHT takes 9 - 4 = 5 characters to give
        ' 'Norte'. Every value is expected to contain a '|'.
        SelectG = SelectG & "left(conc_territ,CHARINDEX('|',conc_territ,0)-1) as cod_territ," &
                            "right(rtrim(ltrim(conc_territ)),len(conc_territ) - CHARINDEX('|',conc_territ,0)) as nombre_territ, "

        SelectG = SelectG & "marca + ' ' + modelo as producto,region_venta,zona_venta,conc_venta,prov_venta,nmuni_venta,cp_venta,"

        SelectG = SelectG & "left(conc_venta,CHARINDEX('|',conc_venta,0)-1) as cod_venta," &
                            "right(rtrim(ltrim(conc_venta)),len(conc_venta) - CHARINDEX('|',conc_venta,0)) as nombre_venta, "

        ' A 'Si' in propio is shown as 'Dentro' and any other value as 'Fuera'; both sums are
        ' converted to BIGINT.
        SelectG = SelectG & "case propio when 'Si' then 'Dentro' else 'Fuera' end as propio,fecha_venta,canales," & _
                            "CONVERT(BIGINT,sum(mmes)) as mmes, " & _
                            "CONVERT(BIGINT,sum(mmesa)) as mmesa "

        WhereG = ""

        GroupG = " group by region_territ,zona_territ,conc_territ, "
        GroupG = GroupG & "left(conc_territ,CHARINDEX('|',conc_territ,0)-1)," &
                            "right(rtrim(ltrim(conc_territ)),len(conc_territ) - CHARINDEX('|',conc_territ,0)),"
        GroupG = GroupG & "marca + ' ' + modelo,region_venta,zona_venta,conc_venta,prov_venta,nmuni_venta,cp_venta,"
        GroupG = GroupG & "left(conc_venta,CHARINDEX('|',conc_venta,0)-1)," &
                            "right(rtrim(ltrim(conc_venta)),len(conc_venta) - CHARINDEX('|',conc_venta,0)),case propio when 'Si' then 'Dentro' else 'Fuera' end,fecha_venta,canales "

        ' WhereG is empty at this point, so the where clause starts with the joins between datos,
        ' the segmentation table for the user's id and the alias m.
        WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG

        ' Geography adds a join to alias t by province. It also joins by municipality and postcode
        ' when the user has network data or incluirMuniCp allows it. Every branch ends in "and "
        ' so the product filters can follow.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If UserInfo.redes AndAlso UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                WhereG = WhereG & " and t.idprov=m.id_prov_venta and t.nmuni=m.nmuni_venta and t.cpost=m.cp_venta and "
            ElseIf incluirMuniCp() Then
                WhereG = WhereG & " and t.idprov=m.id_prov_venta and t.nmuni=m.nmuni_venta and t.cpost=m.cp_venta and "
            Else
                WhereG = WhereG & " and t.idprov=m.id_prov_venta and "
            End If
        Else
            WhereG = WhereG & " and "
        End If

        If VarProducto.Var_Licencias <> "" Then WhereG = WhereG & " bodytype in(" & VarProducto.Var_Licencias & ") and "
        ' A filter is skipped when agrProducto names that same level, so grouping by that level is
        ' not cut down by its own selection.
        If VarProducto.Var_Mercado <> "" AndAlso agrProducto <> "mercado" Then WhereG = WhereG & " mercado in (" & VarProducto.Var_Mercado & ") and "
        If VarProducto.Var_SEG_CC <> "" Then
            WhereG = WhereG & VarProducto.Var_SEG_CC & " and "
        End If
        If VarProducto.Var_Seg <> "" AndAlso agrProducto <> "seg" Then WhereG = WhereG & " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        If VarProducto.Var_SubSeg <> "" AndAlso agrProducto <> "subseg" Then WhereG = WhereG & " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        If VarProducto.Var_Marca <> "" AndAlso agrProducto <> "marca" Then WhereG = WhereG & " marca in (" & VarProducto.Var_Marca & ") and"
        If VarProducto.Var_Modelo <> "" AndAlso agrProducto <> "modelo" Then WhereG = WhereG & " modelo in (" & VarProducto.Var_Modelo & ") and"
        If VarProducto.Var_ModelYear <> "" Then WhereG = WhereG & " modelyear in (" & VarProducto.Var_ModelYear & ") and"
        If VarProducto.Var_SerieAnio <> "" Then WhereG = WhereG & " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        If VarProducto.Var_SerieMes <> "" Then WhereG = WhereG & " seriemes in (" & VarProducto.Var_SerieMes & ") and"
        If VarProducto.Var_BodyType <> "" Then WhereG = WhereG & " bodytype in (" & VarProducto.Var_BodyType & ") and"
        If VarProducto.Var_NPtas <> "" Then WhereG = WhereG & " nptas in (" & VarProducto.Var_NPtas & ") and"
        If VarProducto.Var_Traccion <> "" Then WhereG = WhereG & " traccion in (" & VarProducto.Var_Traccion & ") and"
        If VarProducto.Var_Fuel <> "" Then WhereG = WhereG & " fuel in (" & VarProducto.Var_Fuel & ") and"
        If VarProducto.Var_CC <> "" Then WhereG = WhereG & " CC in (" & VarProducto.Var_CC & ") and"
        If VarProducto.Var_NumCil <> "" Then WhereG = WhereG & " numcil in (" & VarProducto.Var_NumCil & ") and"
        If VarProducto.Var_CV <> "" Then WhereG = WhereG & " CV in (" & VarProducto.Var_CV & ") and"
        If VarProducto.Var_Cambio <> "" Then WhereG = WhereG & " cambio in (" & VarProducto.Var_Cambio & ") and"
        If VarProducto.Var_Peso <> "" Then WhereG = WhereG & " peso in (" & VarProducto.Var_Peso & ") and"
        If VarProducto.Var_Precio <> "" Then WhereG = WhereG & " precio in (" & VarProducto.Var_Precio & ") and"
        If VarProducto.Var_Promocion <> "" Then WhereG = WhereG & " promocion in (" & VarProducto.Var_Promocion & ") and"
        If VarProducto.Var_Emisiones <> "" Then WhereG = WhereG & " emisiones in (" & VarProducto.Var_Emisiones & ") and"
        If VarProducto.Var_Version <> "" AndAlso agrProducto <> "version" Then WhereG = WhereG & " version in (" & VarProducto.Var_Version & ") and"

        ' Drops the last four characters. That removes the trailing "and " or " and" of the final
        ' clause, or the "and " of the join part when no filter was added.
        WhereG = Left(WhereG, Len(WhereG) - 4)

        'Territorio
        If agrTerritorio <> "" Then
            ' The territory group column is appended to both the select and the group list so the
            ' two stay consistent.
            SelectG = SelectG & ",agtr"
            GroupG = GroupG & ",agtr "
        End If

        Return True

    End Function


End Module
