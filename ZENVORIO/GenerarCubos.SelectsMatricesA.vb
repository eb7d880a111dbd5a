Partial Module GenerarCubos
#Region "FUNCIONES AUXILIARES CREAR CUBOS Y TABLAS MATRICES"

    ''' <summary>
    ''' Assembles the complete matrix-cube query in SelectA. It joins the segmentation table and
    ''' datos to the matrix subquery M, and also to the temporary table #tempT as T when ConstruirT
    ''' leaves a non-empty SelectT. SelectG, WhereG, GroupG, SelectM and SelectT are module-level.
    ''' The builders must therefore run in this order: geographic part, matrix part, then
    ''' temporary-table part, because this function concatenates what each one left behind.
    ''' </summary>
    Private Function ConstruirSelectA(ByVal MatrizDim As Object, ByRef SelectA As String) As Boolean 'SELECT DE LOS CUBOS DE MATRICES
        Dim FromM As String = ""
        Dim WhereM As String = ""
        Dim GroupM As String = ""

        Dim selectTemp As String = ""
        Dim groupTemp As String = ""
        Dim fromTemp As String = ""

        SelectA = "" 'SELECT RESULTANTE DE LA FUNCION 
        SelectG = "" 'SELECT GEGRAFICO
        WhereG = ""
        GroupG = ""

        'select
        If Not ConstruirGSelectA(MatrizDim, SelectG, WhereG, GroupG) Then Return (False)

        ' SelectM is module-level and the others are local. ConstruirMSelectA folds its FROM,
        ' WHERE and GROUP BY into SelectM itself, so only SelectM is used afterwards.
        SelectM = ""
        FromM = ""
        WhereM = ""
        GroupM = ""

        'SELECT DE MATRIX
        ConstruirMSelectA(MatrizDim, SelectM, FromM, WhereM, GroupM)

        'having
        SelectT = ""
        ' ConstruirT is given throwaway locals here. Only the SelectT it produces decides below
        ' whether the #tempT join is used.
        selectTemp = ""
        groupTemp = ""
        fromTemp = ""

        'SELECT DE LA TABLA TEMPORAL
        ConstruirT(SelectT, selectTemp, groupTemp, fromTemp, False, False, "")

        Dim tmmeshaving As String = ""
        ' Drops result groups where both summed measures are zero. For example, a group with mmes
        ' 0 and mmesa 0 is removed, while mmes 0 and mmesa 5 is kept.
        tmmeshaving = " Having sum(mmes)<>0 or sum(mmesa)<>0 "

        If SelectT = "" Then
            ' Without #tempT there is no alias T, so the province join text added by
            ' ConstruirGSelectA is removed. The spaces around the pattern leave the neighbouring
            ' "and" connective intact, e.g. "m.PRICARID  and t.idprov=m.idprov and bodytype"
            ' becomes "m.PRICARID and bodytype".
            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")
            SelectA = SelectG & " from SEG_ID_SEGMENTACIONES,datos, (" & SelectM & ") M " & WhereG & GroupG & tmmeshaving
        Else
            ' SelectA was reset to empty above, so this starts from SelectG just like the other
            ' branch. The only difference is the extra "#tempT T" source.
            SelectA = SelectA & SelectG & " from SEG_ID_SEGMENTACIONES,datos, (" & SelectM & ") M, #tempT T " & WhereG & GroupG & tmmeshaving
        End If

        '--MATRIX
        If is_Bastidor() Then
            ' In bastidor mode, the table suffix is reverted in the module-level sqlcubo text back
            ' to the base matrix_a, and tableQuery is kept in step. matrix_ap is checked first,
            ' and matrix_am only when matrix_ap is absent. InStr returns a position, so any
            ' non-zero match counts as true.
            If InStr(1, sqlcubo, "matrix_ap") Then
                sqlcubo = sqlcubo.Replace("matrix_ap", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_am") Then
                sqlcubo = sqlcubo.Replace("matrix_am", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
                Exit Function
            End If
        End If

        Return True
    End Function 'ConstruirSelectA

    ''' <summary>
    ''' Builds the outer measures, the join and filter WHERE, and the GROUP BY for the matrix cube.
    ''' GroupG starts as "group by " so grouping columns can be appended straight after it. The
    ''' dimension expansion must succeed first; otherwise the build is abandoned with False.
    ''' </summary>
    Private Function ConstruirGSelectA(ByVal MatrizDim As Object, ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String) As Boolean 'SELECT GEOGRAFICO DEL CUBO DE MATRICES
        SelectG = ""
        WhereG = ""
        GroupG = "group by "
        'Este parámetro es para cuando se tenga la Red seleccionada solo se tenga datos de ese RED
        Dim blnUsarRed As Boolean = True
        'DESARROLLA LOS VALORES DE LAS DIMENSIONES
        If Not ContruirSelectGFromDimensiones(MatrizDim) Then Return (False)
        'SELECT


        If is_Geografia() Or hayFiltroGeografia() Then
            If UserInfo.idRed <> "0" Then
                If ContieneDatosRed() Then
                    ' With a network selected and ContieneDatosRed() true, both measures are
                    ' weighted by split; for example, mmes 10 with split 0.5 contributes 5. Every
                    ' other path sums the raw values. matraa is a constant 0 here, while
                    ' ConstruirSelectB filters on sum(matraa).
                    SelectG = "Select CONVERT(FLOAT, Sum(mmes * split)) AS mmes, CONVERT(FLOAT, Sum(mmesa * split)) as mmesa,0 as matraa," & SelectG
                Else
                    SelectG = "Select CONVERT(FLOAT, Sum(mmes)) AS mmes, CONVERT(FLOAT, Sum(mmesa)) as mmesa,0 as matraa," & SelectG
                End If
            Else
                SelectG = "Select CONVERT(FLOAT, Sum(mmes)) AS mmes, CONVERT(FLOAT, Sum(mmesa)) as mmesa,0 as matraa," & SelectG
            End If
        Else
            SelectG = "Select CONVERT(FLOAT, Sum(mmes)) AS mmes, CONVERT(FLOAT, Sum(mmesa)) as mmesa,0 as matraa," & SelectG
        End If

        'WHERE
        WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG

        ' Chooses how M is joined to T. Province, municipality and postcode are all joined when
        ' network data is used or incluirMuniCp() is true; otherwise only province is joined.
        ' Every variant ends in " and " so the filters below can be appended, and the
        ' non-geographic case adds just " and " for the same reason.
        If is_Geografia() Or hayFiltroGeografia() Then
            If UserInfo.redes Then
                If UserInfo.idRed <> "0" Then
                    If ContieneDatosRed() Then
                        WhereG += " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                    Else
                        If incluirMuniCp() Then
                            WhereG += " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                        Else
                            WhereG += " and t.idprov=m.idprov and "
                        End If
                    End If
                Else
                    If incluirMuniCp() Then
                        WhereG += " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                    Else
                        WhereG += " and t.idprov=m.idprov and "
                    End If
                End If
            Else
                If incluirMuniCp() Then
                    WhereG += " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                Else
                    WhereG += " and t.idprov=m.idprov and "
                End If
            End If
        Else
            WhereG += " and "
        End If

        ' Each product filter appends "column in (list) and", inserting the list text as given. A
        ' filter is skipped when its value is empty. For mercado, seg, subseg, marca, modelo and
        ' version it is also skipped when that column is the current agrProducto grouping.
        If VarProducto.Var_Licencias <> "" Then WhereG &= " bodytype in(" & VarProducto.Var_Licencias & ") and "
        ' The channel filter is added only when brand channels are enabled and CanalesMarca is not
        ' empty.
        If CBool(UserInfo.UsarCanalesMarca) And UserInfo.CanalesMarca <> "" Then
            If VarCanales.Var_Canales <> "" Then WhereG &= " canales in (" & VarCanales.Var_Canales & ") and"
        End If

        If VarProducto.Var_Mercado <> "" And agrProducto <> "mercado" Then WhereG &= " mercado in (" & VarProducto.Var_Mercado & ") and "
        ' Var_SEG_CC is appended as a ready-made condition rather than being wrapped in an IN
        ' list.
        If VarProducto.Var_SEG_CC <> "" Then WhereG &= VarProducto.Var_SEG_CC & " and "
        If VarProducto.Var_Seg <> "" And agrProducto <> "seg" Then WhereG &= " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        If VarProducto.Var_SubSeg <> "" And agrProducto <> "subseg" Then WhereG &= " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        If VarProducto.Var_Marca <> "" And agrProducto <> "marca" Then WhereG &= " marca in (" & VarProducto.Var_Marca & ") and"
        If VarProducto.Var_Modelo <> "" And agrProducto <> "modelo" Then WhereG &= " modelo in (" & VarProducto.Var_Modelo & ") and"
        If VarProducto.Var_ModelYear <> "" Then WhereG &= " modelyear in (" & VarProducto.Var_ModelYear & ") and"

        If VarProducto.Var_SerieAnio <> "" Then WhereG &= " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        If VarProducto.Var_SerieMes <> "" Then WhereG &= " seriemes in (" & VarProducto.Var_SerieMes & ") and"

        If VarProducto.Var_BodyType <> "" Then WhereG &= " bodytype in (" & VarProducto.Var_BodyType & ") and"
        If VarProducto.Var_NPtas <> "" Then WhereG &= " nptas in (" & VarProducto.Var_NPtas & ") and"
        If VarProducto.Var_Traccion <> "" Then WhereG &= " traccion in (" & VarProducto.Var_Traccion & ") and"
        If VarProducto.Var_Fuel <> "" Then WhereG &= " fuel in (" & VarProducto.Var_Fuel & ") and"
        If VarProducto.Var_CC <> "" Then WhereG &= " CC in (" & VarProducto.Var_CC & ") and"
        If VarProducto.Var_NumCil <> "" Then WhereG &= " numcil in (" & VarProducto.Var_NumCil & ") and"
        If VarProducto.Var_CV <> "" Then WhereG &= " CV in (" & VarProducto.Var_CV & ") and"
        If VarProducto.Var_Cambio <> "" Then WhereG &= " cambio in (" & VarProducto.Var_Cambio & ") and"
        If VarProducto.Var_Peso <> "" Then WhereG &= " peso in (" & VarProducto.Var_Peso & ") and"
        If VarProducto.Var_Precio <> "" Then WhereG &= " precio in (" & VarProducto.Var_Precio & ") and"
        If VarProducto.Var_Promocion <> "" Then WhereG &= " promocion in (" & VarProducto.Var_Promocion & ") and"
        If VarProducto.Var_Emisiones <> "" Then WhereG &= " emisiones in (" & VarProducto.Var_Emisiones & ") and"

        If VarProducto.Var_Version <> "" And agrProducto <> "version" Then WhereG &= " version in (" & VarProducto.Var_Version & ") and"
        ' Cuts four characters to drop the dangling connective. This removes " and" when the last
        ' clause ended without a space, or "and " when it ended with " and ", leaving a harmless
        ' space. With no filters in the non-geographic case, "...=m.PRICARID  and " becomes
        ' "...=m.PRICARID  ".
        WhereG = Left(WhereG, Len(WhereG) - 4)

        'GROUP BY
        Dim byTerritorio As String = ""
        'TERRITORIO
        If agrTerritorio <> "" Then
            ' When a territory grouping is active, the alias agtr is added to the outer select and
            ' group and to the module-level selectDim and groupDim. A comma is inserted only when
            ' the string does not already end in one.
            byTerritorio = agrTerritorio
            If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
                SelectG += "agtr "
            Else
                SelectG += ",agtr "
            End If

            If byTerritorio = "nmuni" Or byTerritorio = "cpost" Then
                byTerritorio = "m." & byTerritorio
            End If
            If GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
                GroupG &= "agtr "
            Else
                GroupG += ",agtr "
            End If

            If selectDim.LastIndexOf(",") = selectDim.Length - 1 Then
                selectDim &= "agtr "
            Else
                selectDim &= ",agtr "
            End If
            If groupDim.LastIndexOf(",") = groupDim.Length - 1 Then
                groupDim &= "agtr "
            Else
                groupDim &= ",agtr "
            End If

        End If

        ' Removes a trailing comma so the SELECT list and GROUP BY end cleanly. LastIndexOf
        ' returns -1 when there is no comma, so such strings are left untouched.
        If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
            SelectG = SelectG.Substring(0, SelectG.Length - 1)
        End If
        If GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
            GroupG = GroupG.Substring(0, GroupG.Length - 1)
        End If

        ' blnUsarRed is always True, so this block runs only when desgloseProvincial is True.
        If UserInfo.desgloseProvincial = blnUsarRed Then
            ' When no geography is selected at all (no province, municipality, postcode, zone or
            ' concession filter, and region "00"), the full three-column join text is removed from
            ' WhereG. The pattern carries no trailing "and", so the following connective stays in
            ' place.
            If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                WhereG = Replace(WhereG, "and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost", "")
            Else
                If is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then

                End If
            End If
        End If

        Return (True)
    End Function 'ConstruirGSelectA

    ''' <summary>
    ''' Builds the inner matrix subquery into SelectM. Each recognised dimension label adds one
    ''' select column and one GROUP BY entry, and the query is always aggregated by PRICARID plus
    ''' the geography keys. Unneeded geography keys are then removed and the table variant matching
    ''' the geographic level is chosen. The chosen name is stored in UserInfo.tableQuery, which the
    ''' channel join placeholder also uses.
    ''' </summary>
    Private Sub ConstruirMSelectA(ByVal dimensiones As Object,
                                  ByRef SelectM As String,
                                  ByRef FromM As String,
                                  ByRef WhereM As String,
                                  ByRef GroupM As String) 'SELECT DE MATRIX DEL CUBO DE MATRICES

        'SE INICIALIZAN LAS VARIABLES DE SALIDA
        SelectM = ""
        FromM = ""
        WhereM = ""
        GroupM = ""
        ' Only the first measure is taken from this variable; mmesa is appended as literal text
        ' below.
        Dim medida As String = "mmes"

        'SELECT
        Dim i As Integer
        Dim blnCanales As Boolean = False
        'FOR PARA EL SELECT Y EL GROUP BY
        For i = 0 To UBound(dimensiones)
            ' Labels arrive with their single quotes, e.g. "'Canales'", and any label not listed
            ' adds nothing. For Canales, the brand-channel expression replaces can.canales when it
            ' is enabled and is aliased as canales. blnCanales records that the channel column is
            ' already present.
            Select Case dimensiones(i)
                Case "'Bastidor'"
                    SelectM &= "bastidor,"
                    GroupM &= "bastidor,"
                Case "'Renting'"
                    SelectM &= "can.renting,"
                    GroupM &= "can.renting,"
                Case "'Canales'"
                    If CBool(UserInfo.UsarCanalesMarca) AndAlso UserInfo.CanalesMarca.Length > 0 Then
                        SelectM &= UserInfo.CanalesMarca & " as canales,"
                        GroupM &= UserInfo.CanalesMarca & ","
                    Else
                        SelectM &= "can.canales,"
                        GroupM &= "can.canales,"
                    End If
                    blnCanales = True
                Case "'Dsg SubCanales'"
                    SelectM &= "can.desgsubcanal,"
                    GroupM &= "can.desgsubcanal,"
                Case "'SubCanales'"
                    SelectM &= "can.subcanal,"
                    GroupM &= "can.subcanal,"

                Case "'Tipo Matricula'"
                    ' clsmat and servicio are selected through str(), which returns them as text,
                    ' while grouping stays on the raw column.
                    SelectM &= "str(clsmat) as clsmat,"
                    GroupM &= "clsmat,"

                Case "'Actividad'", "'Catalogado'"
                    SelectM &= "pfpj,"
                    GroupM &= "pfpj,"

                Case "'Servicio'"
                    SelectM &= "str(servicio) as servicio,"
                    GroupM &= "servicio,"
                Case "'Edad Usado'"
                    SelectM &= "edad_usado,"
                    GroupM &= "edad_usado,"
                Case "'Edad VN'"
                    SelectM &= "edad_vn,"
                    GroupM &= "edad_vn,"

                Case "'Tr. Edad Usado'"
                    ' The banded age labels add the age column only when is_edad_usado() or
                    ' is_edad_vn() respectively is false.
                    If Not is_edad_usado() Then
                        SelectM &= "edad_usado,"
                        GroupM &= "edad_usado,"
                    End If
                Case "'Tr. Edad VN'"
                    If Not is_edad_vn() Then
                        SelectM &= "edad_vn,"
                        GroupM &= "edad_vn,"
                    End If
                Case "'Agrupados Canales'"
                    If Not is_canales_o_subcanales() Then
                        SelectM &= "canales,"
                        GroupM &= "canales,"
                    End If
                Case "'Agrp Subcanales'"
                    SelectM &= "can.subcanal,"
                    GroupM &= "can.subcanal,"

            End Select
        Next i
        ' Grouping always starts with PRICARID and the three geography keys so M can be joined to
        ' datos and T. The trailing comma from the dimension list is trimmed further down.
        GroupM = " group by PRICARID,idprov,nmuni,cpost," & GroupM
        SelectM = "Select sum(" & medida & ") as " & medida & "," & SelectM
        ' The select list carries the keys in the same order as the group list. This lets each
        ' single Replace further down strip ",nmuni,cpost" or ",idprov,nmuni,cpost" from both
        ' clauses at once.
        SelectM = SelectM & " PRICARID,idprov,nmuni,cpost,"
        'FROM
        FromM = " from matrix_a "
        UserInfo.tableQuery = "matrix_a"
        ' The channel lookup CAN is joined only when channels or grouped subchannels are involved,
        ' and it is restricted to the current product.
        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then FromM &= ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "') CAN "
        SelectM &= "sum(mmesa) as mmesa,"

        'WHERE
        WhereM = "where fecha between '" & strInicioActual & "' AND '" & strFinActual & "' AND "
        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            ' The matrix table is referenced through the STR*TABLAMATRIX*STR marker because its
            ' final name is known only after the suffix is chosen at the end. The RENTING
            ' comparison forces the same collation on both sides.
            WhereM &= " CAN.CANALES=STR*TABLAMATRIX*STR.CANALES AND CAN.DESGSUBCANAL=STR*TABLAMATRIX*STR.SUBCANAL AND CAN.RENTING collate Modern_Spanish_CI_AS=STR*TABLAMATRIX*STR.TIPO_DATO  collate Modern_Spanish_CI_AS AND "
            ' When CAN is joined but no Canales dimension was requested, the channel column is
            ' still added to both select and group.
            If blnCanales = False Then
                If CBool(UserInfo.UsarCanalesMarca) AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    SelectM &= UserInfo.CanalesMarca & " as canales,"
                    GroupM &= UserInfo.CanalesMarca & ","
                Else
                    SelectM &= "can.canales,"
                    GroupM &= "can.canales,"
                End If
                blnCanales = True
            End If
        End If

        ' A territory filter is skipped when that same column is the current territory grouping.
        If VarTerritorio.Var_Provincia <> "" And agrTerritorio <> "nprov" Then WhereM &= " idprov in (" & VarTerritorio.Var_Provincia & ") and"

        If agrTerritorio = "" And VarTerritorio.Var_Provincia = "" And is_Geografia() Then
            If VarTerritorio.Var_Provincia <> "" Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                WhereM &= VarConsultas.WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If
        If VarTerritorio.Var_Municipio <> "" And agrTerritorio <> "nmuni" Then WhereM &= " nmuni in (" & VarTerritorio.Var_Municipio & ") and"
        If VarTerritorio.Var_Cp <> "" And agrTerritorio <> "cpost" Then WhereM &= " cpost in (" & VarTerritorio.Var_Cp & ") and"
        If VarCanales.Var_Canales <> "" Then WhereM &= " can.canales in (" & VarCanales.Var_Canales & ") and"
        If VarCanales.Var_SubCanales <> "" Then WhereM &= " can.subcanal in (" & VarCanales.Var_SubCanales & ") and"

        ' The registration-type filter is applied to edad_usado for one product and to clsmat for
        ' all others.
        If VarCanales.Var_TipoMatricula <> "" Then
            If UserInfo.Product = "galvaliaVO" Then
                WhereM &= " edad_usado in (" & VarCanales.Var_TipoMatricula & ") and"
            Else
                WhereM &= " clsmat in (" & VarCanales.Var_TipoMatricula & ") and"
            End If
        End If
        If VarCanales.Var_Actividad <> "" Then WhereM &= " pfpj in (" & VarCanales.Var_Actividad & ") and"
        If VarCanales.Var_Servicio <> "" Then WhereM &= " servicio in (" & VarCanales.Var_Servicio & ") and"

        ' WhereM always ends in a connective, either "AND " from the date clause or " and" from a
        ' filter, and the four-character cut removes it.
        If Len(WhereM) = 6 Then WhereM = "" Else WhereM = Left(WhereM, Len(WhereM) - 4)
        ' Drops the final comma of the select and group lists before FROM, WHERE and GROUP BY are
        ' appended in that order.
        SelectM = Left(SelectM, Len(SelectM) - 1)
        GroupM = Left(GroupM, Len(GroupM) - 1)
        SelectM &= FromM & WhereM & GroupM

        'COMPROBAMOS SI SE TRATA DE SELECCIÓN DE PROV, MUNI, CPOSTAL O INDEFINIDO (? SUBAGRP)
        If is_Geografia() Or hayFiltroGeografia() Then
            ' When geography is present but network data is not used and the level is not
            ' municipality or postcode, municipality and postcode are removed from both select and
            ' group. The province-level table variant is then used.
            If UserInfo.redes = False OrElse UserInfo.idRed = "0" OrElse ContieneDatosRed() = False Then
                If Not incluirMuniCp() Then
                    'SI NO SE TRATA DE SELECCION DE PROV, MUNI, CPOSTAL
                    '  Y PUEDE NO HABERLAS TRATADO EN ESTA VERSIÓN DE GEOGRAFIA 

                    'SE ELIMINA NMUNI, CPOSTAL DEL SELECT
                    SelectM = Replace(SelectM, ",nmuni,cpost", "")
                    '17-06-2008: SE CORRIGE EL PROBLEMA QUE EXISTÍA CON LAS TABLAS TEMPORALES
                    If InStr(1, SelectM, "matrix_as") Then
                        ' Checking matrix_as first matters because a plain "matrix_a" replacement
                        ' would also match the prefix inside "matrix_as" and yield "matrix_aps".
                        SelectM = Replace(SelectM, "matrix_as", "matrix_asp")
                        UserInfo.tableQuery = "matrix_asp"
                    Else
                        SelectM = Replace(SelectM, "matrix_a", "matrix_ap")
                        UserInfo.tableQuery = "matrix_ap"
                    End If
                End If
            End If
        Else

            'SI NO SE TRATA DE SELECCION DE PROV, MUNI, CPOSTAL
            '  Y PUEDE NO HABERLAS TRATADO EN ESTA VERSIÓN DE GEOGRAFIA 

            'SE ELIMINA IDPROV, NMUNI, CPOSTAL DEL SELECT
            SelectM = Replace(SelectM, ",idprov,nmuni,cpost", "")
            '17-06-2008: SE CORRIGE EL PROBLEMA QUE EXISTÍA CON LAS TABLAS TEMPORALES
            If InStr(1, SelectM, "matrix_as") Then
                ' Without any geography all three keys are removed and the table variant ending in
                ' m is used, with the same matrix_as check first.
                SelectM = Replace(SelectM, "matrix_as", "matrix_asm")
                UserInfo.tableQuery = "matrix_asm"
            Else
                SelectM = Replace(SelectM, "matrix_a", "matrix_am")
                UserInfo.tableQuery = "matrix_am"
            End If
        End If
        ' Every marker now names the table in FROM, e.g. "matrix_ap.CANALES", which is needed
        ' because the table carries no alias.
        SelectM = SelectM.Replace("STR*TABLAMATRIX*STR", UserInfo.tableQuery)

    End Sub 'ConstruirMSelectA

    ''' <summary>
    ''' Builds the second matrix-cube query in SelectB. It has the same outer shape as
    ''' ConstruirSelectA but uses its own geographic and matrix builders and a HAVING on matraa.
    ''' SelectT is not rebuilt here, so whether #tempT is joined depends on the module-level SelectT
    ''' left by an earlier call.
    ''' </summary>
    Private Function ConstruirSelectB(ByVal MatrizDim As Object, ByRef SelectB As String) As Boolean 'SELECT DE LOS CUBOS DE MATRICES
        Dim strHavingB As String = ""

        SelectB = "" 'SELECT RESULTANTE DE LA FUNCION
        SelectG = "" 'SELECT GEGRAFICO
        FromG = ""
        WhereG = ""
        GroupG = ""

        ' FromG is filled by the B builder but does not appear in the final statement, which
        ' always names SEG_ID_SEGMENTACIONES and datos directly.
        If Not ConstruirGSelectB(MatrizDim, SelectG, FromG, WhereG, GroupG) Then Return (False)

        'SELECT DE MATRIX
        SelectM = ConstruirMSelectB(MatrizDim)

        'COMIENZA LA CONSTRUCCION DE LA SENTENCIA
        strHavingB = " Having sum(matraa)<>0 "

        If SelectT = "" Then

            ' As in ConstruirSelectA, the province join text is removed when there is no T to join
            ' to.
            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")

            SelectB = SelectG & " from SEG_ID_SEGMENTACIONES,datos, (" & SelectM & ") M " & WhereG & GroupG & strHavingB

        Else
            SelectB = SelectB & SelectG & " from SEG_ID_SEGMENTACIONES,datos, (" & SelectM & ") M, #tempT T " & WhereG & GroupG & strHavingB

        End If

        Return True
    End Function 'ConstruirSelectB

#End Region

End Module
