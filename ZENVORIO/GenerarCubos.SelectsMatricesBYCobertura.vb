Imports ZENVORIO.Declaraciones
Imports ZENVORIO.Funciones
Imports ZENVORIO.ModuloDesarrollo
Imports DevExpress.Office.Layout
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting

Partial Module GenerarCubos

#Region "Version B"
    ''' <summary>
    ''' Fills the ByRef select, from, where and group texts for the G query over #datosD. It returns
    ''' False at once if ContruirSelectGFromDimensiones fails, leaving the texts as they are.
    ''' Otherwise it returns True. The where text uses the aliases m and t, which FromG does not
    ''' declare, so the statement these pieces go into must declare them.
    ''' </summary>
    Private Function ConstruirGSelectB(ByVal MatrizDim As Object, ByRef SelectG As String, ByRef FromG As String, ByRef WhereG As String, ByRef GroupG As String) As Boolean
        Dim Geografia_End As Boolean = True
        If Not ContruirSelectGFromDimensiones(MatrizDim) Then
            Return False
        End If
        ' Any incoming SelectG is kept after the fixed leading columns. When the user has a
        ' network (idRed not "0") and ContieneDatosRed is true, matraa is weighted by split before
        ' summing.
        If SelectG.Length > 0 Then
            If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa * split)) as matraa," & SelectG
            Else
                SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa)) as matraa," & SelectG
            End If
        Else
            If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa * split)) as matraa"
            Else
                SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa)) as matraa"
            End If
        End If

        ' The incoming WhereG is placed after the fixed join conditions, so callers pass it
        ' without a leading "where".
        FromG = " from SEG_ID_SEGMENTACIONES,#datosD datos"
        WhereG = " where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG

        ' How far the t-to-m join goes depends on context. With geography, the province always
        ' joins. Municipality and postal code join as well for network data or when incluirMuniCp
        ' holds. Every branch ends in "and" so filters can follow.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If UserInfo.redes = True AndAlso UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            ElseIf incluirMuniCp() Then
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            Else
                WhereG = WhereG & " and t.idprov=m.idprov and "
            End If
        Else
            WhereG = WhereG & " and "
        End If

        ' A non-empty incoming GroupG gets the "group by" keyword here. The agtr step below checks
        ' its length to decide whether to add the keyword itself.
        If GroupG.Length > 0 Then
            GroupG = " group by " & GroupG
        End If

        'Filtros
        If VarProducto.Var_Licencias <> "" Then WhereG = WhereG & " bodytype in(" & VarProducto.Var_Licencias & ") and "
        If UserInfo.UsarCanalesMarca And UserInfo.CanalesMarca <> "" Then
            If VarCanales.Var_Canales <> "" Then
                WhereG = WhereG & " canales in (" & VarCanales.Var_Canales & ") and"
            End If
        End If
        ' Filters on mercado, seg, subseg, marca, modelo and version are skipped when agrProducto
        ' names that same level.
        If VarProducto.Var_Mercado <> "" AndAlso agrProducto <> "mercado" Then WhereG = WhereG & " mercado in (" & VarProducto.Var_Mercado & ") and "
        If VarProducto.Var_SEG_CC <> "" Then WhereG = WhereG & VarProducto.Var_SEG_CC & " and "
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

        ' Every path above leaves WhereG ending in "and" plus at most one space. Cutting four
        ' characters removes it, e.g. "... x in (1) and" becomes "... x in (1)", and "... and "
        ' loses "and ".
        WhereG = Left(WhereG, Len(WhereG) - 4)

        If agrTerritorio <> "" Then
            ' Adds the agtr column to the select and the group by. A comma is placed before it
            ' only when the text does not already end in one.
            If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
                SelectG = SelectG & "agtr "
            Else : SelectG = SelectG & ",agtr "
            End If

            Dim Var_Agrgeo As String

            Var_Agrgeo = agrTerritorio
            If agrTerritorio = "nmuni" Or agrTerritorio = "cpost" Then
                Var_Agrgeo = "m." & agrTerritorio
            End If

            If GroupG.Length = 0 Then
                GroupG = " group by agtr "
            ElseIf GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
                GroupG = GroupG & "agtr "
            Else : GroupG = GroupG & ",agtr "
            End If
        End If

        ' Trailing commas left by the dimension builder are removed, so the SQL does not end in
        ' "x," before "from" or at the end of the group by.
        If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then SelectG = SelectG.Substring(0, SelectG.Length - 1)
        If GroupG.Length > 0 AndAlso GroupG.LastIndexOf(",") = GroupG.Length - 1 Then GroupG = GroupG.Substring(0, GroupG.Length - 1)

        'Provincias Desagregadas
        If UserInfo.desgloseProvincial = Geografia_End Then
            If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                WhereG = Replace(WhereG, "and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost", "")
            ElseIf is_Not_Geografia_SIN_Provincia() And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds and returns one SELECT over Incremento_Calculado that sums MATRAA by IDPROV and
    ''' PRICARID plus the chosen dimensions. As side effects it sets the module's SelectM and sets
    ''' UserInfo.tableQuery to the table name.
    ''' </summary>
    Private Function ConstruirMSelectB(ByVal dimensiones As Object) As String
        Dim fromM, WhereM, GroupM As String
        Dim CanalesAdd As Boolean

        fromM = ""
        WhereM = ""
        GroupM = ""
        SelectM = ""

        SelectM = "Select IDPROV,sum(MATRAA) as MATRAA,PRICARID"

        fromM = " from dbo.Incremento_Calculado "
        UserInfo.tableQuery = "Incremento_Calculado"

        GroupM = " group by IDPROV,PRICARID"

        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then

            ' The channel table is cross-listed as CAN, filtered by product, only when channels or
            ' subchannels are in play. The join conditions are added to WhereM further down under
            ' the same test.
            fromM = fromM & ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "') CAN "

        End If
        WhereM = ""

        Dim Gdimensiones As String = ""
        Dim GdimensionesTerr As String = ""
        CanalesAdd = False
        ' dimensiones holds names wrapped in single quotes. Each match adds a select expression to
        ' Gdimensiones and the matching group-by expression to GdimensionesTerr. E.g. 'Tipo
        ' Matricula' selects "str(clsmat) as clsmat" but groups by "clsmat".
        For i = 0 To UBound(dimensiones)
            Dim cad As Object
            cad = dimensiones(i)
            ' Municipio and Cp both map to the same pair of columns, and the Contains check adds
            ' the pair only once.
            If cad = "'Municipio'" OrElse cad = "'Cp'" Then
                If Not Gdimensiones.Contains("nmuni,cpost,") Then
                    Gdimensiones = Gdimensiones & "nmuni,cpost,"
                    GdimensionesTerr = GdimensionesTerr & "nmuni,cpost,"
                End If
            ElseIf cad = "'Bastidor'" Then
                Gdimensiones = Gdimensiones & "bastidor,"
                GdimensionesTerr = GdimensionesTerr & "bastidor,"
            ElseIf cad = "'Renting'" Then
                Gdimensiones = Gdimensiones & "can.renting,"
                GdimensionesTerr = GdimensionesTerr & "can.renting,"
            ElseIf cad = "'Canales'" Then
                If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    Gdimensiones = Gdimensiones & UserInfo.CanalesMarca & " as canales,"
                    GdimensionesTerr = GdimensionesTerr & UserInfo.CanalesMarca & ","
                Else
                    Gdimensiones = Gdimensiones & "can.canales,"
                    GdimensionesTerr = GdimensionesTerr & "can.canales,"
                End If
                ' Records that a canales column is already selected, so the CAN join block below
                ' does not add a second one.
                CanalesAdd = True
            ElseIf cad = "'Dsg SubCanales'" Then
                Gdimensiones = Gdimensiones & "can.desgsubcanal,"
                GdimensionesTerr = GdimensionesTerr & "can.desgsubcanal,"
            ElseIf cad = "'SubCanales'" Then
                Gdimensiones = Gdimensiones & "can.subcanal,"
                GdimensionesTerr = GdimensionesTerr & "can.subcanal,"
            ElseIf cad = "'Tipo Matricula'" Then
                Gdimensiones = Gdimensiones & "str(clsmat) as clsmat,"
                GdimensionesTerr = GdimensionesTerr & "clsmat,"
            ElseIf cad = "'Actividad'" OrElse cad = "'Catalogado'" Then
                Gdimensiones = Gdimensiones & "pfpj,"
                GdimensionesTerr = GdimensionesTerr & "pfpj,"
            ElseIf cad = "'Servicio'" Then
                Gdimensiones = Gdimensiones & "str(servicio) as servicio,"
                GdimensionesTerr = GdimensionesTerr & "servicio,"
            ElseIf cad = "'Agrupados Canales'" Then
                ' The plain canales column is added only when the CAN join is not in use, and only
                ' if no canales expression is already present.
                If Not is_canales_o_subcanales() Then
                    If Not Gdimensiones.Contains("canales") Then
                        Gdimensiones = Gdimensiones & "canales,"
                        GdimensionesTerr = GdimensionesTerr & "canales,"
                    End If
                End If
            ElseIf cad = "'Agrp Subcanales'" Then
                Gdimensiones = Gdimensiones & "can.subcanal,"
                GdimensionesTerr = GdimensionesTerr & "can.subcanal,"
            End If
        Next
        ' AndAlso binds tighter than OrElse, so this reads as: municipality filter, or postal-code
        ' filter, or (network user and ContieneDatosRed).
        If VarTerritorio.Var_Municipio <> "" OrElse VarTerritorio.Var_Cp <> "" OrElse UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
            If Not Gdimensiones.Contains("nmuni,cpost,") Then
                Gdimensiones = Gdimensiones & "nmuni,cpost,"
                GdimensionesTerr = GdimensionesTerr & "nmuni,cpost,"
            End If
        End If

        ' Both lists end in a comma, so one character is cut from each before they are appended
        ' after the fixed columns.
        If Gdimensiones.Length > 0 Then
            Gdimensiones = Gdimensiones.Substring(0, Gdimensiones.Length - 1)
            SelectM = SelectM & "," & Gdimensiones

            GdimensionesTerr = GdimensionesTerr.Substring(0, GdimensionesTerr.Length - 1)
            GroupM = GroupM & "," & GdimensionesTerr
        End If

        'Filtros
        If is_Bastidor() Then
            Dim fecha As String = ""
            Dim fechaAux As String = GetDateBastidor()
            ' GetDateBastidor's text is taken as dd/mm/yyyy and reordered to yyyymmdd for a string
            ' comparison against fecha, e.g. "dd/mm/yyyy" becomes "yyyymmdd".
            fecha = fechaAux.Substring(6, 4) & fechaAux.Substring(3, 2) & fechaAux.Substring(0, 2)
            WhereM = WhereM & " fecha>=" & "'" & fecha & "' and "
        End If
        WhereM = " where " & WhereM
        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            WhereM = WhereM & " CAN.CANALES=DBO.INCREMENTO_CALCULADO.CANALES AND CAN.DESGSUBCANAL=DBO.INCREMENTO_CALCULADO.SUBCANAL AND "
            ' When CAN is joined, a canales column is always added, from CanalesMarca when that is
            ' set, else from can.canales.
            If CanalesAdd = False Then
                Dim canalExpr As String = If(UserInfo.CanalesMarca <> "", UserInfo.CanalesMarca, "can.canales")
                SelectM = SelectM & ", " & canalExpr & " as canales"
                GroupM = GroupM & ", " & canalExpr
                CanalesAdd = True
            End If
        End If
        ' The province filter is skipped when the territory grouping is itself nprov. Municipality
        ' and postal code below follow the same rule.
        If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then WhereM = WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
        If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
            If VarTerritorio.Var_Provincia <> "" Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                WhereM = WhereM & VarConsultas.WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If

        If VarTerritorio.Var_Municipio <> "" AndAlso agrTerritorio <> "nmuni" Then WhereM = WhereM & " nmuni in (" & VarTerritorio.Var_Municipio & ") and"
        If VarTerritorio.Var_Cp <> "" AndAlso agrTerritorio <> "cpost" Then WhereM = WhereM & " cpost in (" & VarTerritorio.Var_Cp & ") and"

        If VarCanales.Var_Canales <> "" Then WhereM = WhereM & " can.canales in (" & VarCanales.Var_Canales & ") and"
        If VarCanales.Var_SubCanales <> "" Then WhereM = WhereM & " can.subcanal in (" & VarCanales.Var_SubCanales & ") and"
        If VarCanales.Var_TipoMatricula <> "" Then
            ' For the galvaliaVO product, the registration-type filter applies to edad_usado
            ' instead of clsmat.
            If UserInfo.Product = "galvaliaVO" Then
                WhereM = WhereM & " edad_usado in (" & VarCanales.Var_TipoMatricula & ") and"
            Else
                WhereM = WhereM & " clsmat in (" & VarCanales.Var_TipoMatricula & ") and"
            End If
        End If
        If VarCanales.Var_Actividad <> "" Then WhereM = WhereM & " pfpj in (" & VarCanales.Var_Actividad & ") and"
        If VarCanales.Var_Servicio <> "" Then WhereM = WhereM & " servicio in (" & VarCanales.Var_Servicio & ") and"

        ' With no conditions the where clause is dropped entirely. Otherwise the trailing "and" is
        ' cut, as in ConstruirGSelectB.
        If WhereM = " where " Then
            WhereM = ""
        Else
            WhereM = Left(WhereM, Len(WhereM) - 4)
        End If

        SelectM = SelectM & fromM & WhereM & GroupM

        Return SelectM

    End Function

#End Region

#Region "End Decisions"

    ''' <summary>
    ''' Builds the coverage script into the module's sqlcubo but does not run it. It returns True
    ''' when the text is built. On any exception it shows a message box and returns False.
    ''' </summary>
    Public Function PopulateRecordsetCobertura() As Boolean
        Try

            Dim str_sql As String = ""
            ' @numCasos is the row count of the cross join of distinct mercado, subcanal and fuel
            ' values, i.e. the number of combinations. E.g. 3 markets, 4 subchannels and 2 fuels
            ' give 24.
            str_sql += "DECLARE @numCasos integer "
            str_sql += "SELECT @numCasos = COUNT(*) "
            str_sql += "FROM (SELECT DISTINCT mercado "
            str_sql += "FROM SEG_ID_SEGMENTACIONES "
            str_sql += "WHERE ID_SEG = " & UserInfo.idSeg & ") t1, "
            str_sql += "(SELECT DISTINCT subcanal "
            str_sql += "FROM administracionOnline.dbo.CANAL_SUBCANAL "
            str_sql += "WHERE PRODUCT = '" & UserInfo.Product & "') t2, "
            str_sql += "(SELECT DISTINCT fuel "
            str_sql += "FROM datos d,SEG_ID_SEGMENTACIONES s "
            str_sql += "WHERE s.ID_SEG = " & UserInfo.idSeg & " "
            str_sql += "AND d.PRICARID = s.PRICARID) t3 "

            ' @TotPob is the population of all postal codes in VarCobertura.idProv. It is repeated
            ' on every output row as TPoblacion.
            str_sql += "DECLARE @TotPob INTEGER "
            str_sql += "select @TotPob = SUM(totalpob) "
            str_sql += "from( "
            str_sql += "select distinct CPOST, SUM(pob) as totalpob "
            str_sql += "from administracionOnline.dbo.territorio "
            str_sql += "where IDPROV = " & VarCobertura.idProv & " "
            str_sql += "group by cpost) a "

            ' #tempCubo gets three row groups. 'Cs' comes from rows whose CUENTA equals @numCasos,
            ' joined to the network's concession names. 'Cm' comes from rows above @numCasos. 'Sc'
            ' comes from rows with CUENTA 0.
            str_sql += "SELECT Cs2.cobertura, "
            ' The installation label is the code cut to 10 characters, then " - ", then the
            ' concession name. Collation is forced on both sides so the comparison and
            ' concatenation do not fail on mixed collations.
            str_sql += "CONVERT(NVARCHAR(10), Cs2.instalacion COLLATE DATABASE_DEFAULT) + ' - ' + Cs1.NOMBRE AS instalacion, "
            str_sql += "Cs2.mercado, "
            str_sql += "Cs2.canal, "
            str_sql += "cs2.combustible, "
            str_sql += "sum(cs2.Matriculaciones) as Matriculaciones, "
            str_sql += "Cs2.Poblacion as Poblacion, @TotPob as TPoblacion "
            str_sql += "into #tempCubo "
            str_sql += "FROM (SELECT DISTINCT codconcesion, nombre "
            str_sql += "FROM Concesion_Redes "
            str_sql += "WHERE id_red = " & VarCobertura.idRed & " "
            str_sql += "AND codconcesion COLLATE DATABASE_DEFAULT IN (SELECT DISTINCT instalacion COLLATE DATABASE_DEFAULT FROM " & VarCobertura.myTable & ")) Cs1, "
            str_sql += "(SELECT 'Cs' AS cobertura, "
            str_sql += "INSTALACION AS instalacion, "
            str_sql += "MERCADO AS mercado, "
            str_sql += "CANAL AS canal, "
            str_sql += "COMBUSTIBLE AS combustible, "
            str_sql += "MATRICULACIONES AS Matriculaciones, "
            str_sql += "POBLACION AS poblacion "
            str_sql += "FROM " & VarCobertura.myTable & " "
            str_sql += "WHERE CUENTA = @numCasos) Cs2 "
            str_sql += "WHERE Cs1.codCONCESION COLLATE DATABASE_DEFAULT = Cs2.instalacion COLLATE DATABASE_DEFAULT "
            str_sql += "group by cobertura, CONVERT(NVARCHAR(10), Cs2.instalacion COLLATE DATABASE_DEFAULT) + ' - ' + Cs1.NOMBRE,Cs2.mercado, "
            str_sql += "Cs2.canal, cs2.combustible,Cs2.Poblacion "
            str_sql += "union all "
            ' For 'Cm', each cp_end group keeps only its maximum registrations and population
            ' before the sums. E.g. three rows of 10 for one cp_end count once, as 10.
            str_sql += "select 'Cm' as cobertura, 'Icm' as instalacion, a.mercado,a.canal,a.combustible,SUM(a.matriculaciones) as matriculaciones, a.poblacion as poblacion, @TotPob as TPoblacion "
            str_sql += "from ( "
            str_sql += "select cp_end,mercado,canal,combustible,max(matriculaciones) as matriculaciones, max(poblacion) as poblacion "
            str_sql += "FROM " & VarCobertura.myTable & " "
            str_sql += "WHERE  CUENTA > @numCasos "
            str_sql += "group by cp_end,mercado,canal,combustible ) a "
            str_sql += "group by a.mercado,a.canal,a.combustible,a.poblacion "

            str_sql += "union all "
            ' For 'Sc', values are summed per cp_start and then summed again per mercado, canal
            ' and combustible. Population is summed as well, unlike in 'Cm'.
            str_sql += "select 'Sc' as cobertura, 'Isc' as instalacion, a.mercado,a.canal,a.combustible,SUM(a.matriculaciones) as matriculaciones, SUM(a.poblacion) as poblacion, @TotPob as TPoblacion "
            str_sql += "from ( "
            str_sql += "select cp_start,mercado,canal,combustible,SUM(matriculaciones) as matriculaciones, SUM(poblacion) as poblacion "
            str_sql += "FROM " & VarCobertura.myTable & " "
            str_sql += "WHERE CUENTA = 0 "
            str_sql += "group by cp_start,mercado,canal,combustible ) a "
            str_sql += "group by a.mercado,a.canal,a.combustible "

            ' strWhere is appended after this final select, so the mercado, canal and combustible
            ' filters apply only to the rows read from #tempCubo.
            str_sql += "select *, matriculaciones * poblacion as PoblacionS from #tempCubo "

            Dim strWhere As String = ""
            ' Whichever filter comes first opens with WHERE, and later ones are joined with "and".
            If VarCobertura.mercado <> "" Then strWhere += "WHERE mercado IN(" & VarCobertura.mercado & ") "
            If VarCobertura.canal <> "" Then
                If strWhere.Length > 0 Then
                    strWhere += "and canal IN(" & VarCobertura.canal & ") "
                Else
                    strWhere += "where canal IN(" & VarCobertura.canal & ") "
                End If
            End If
            If VarCobertura.combustible <> "" Then

                If strWhere.Length > 0 Then
                    strWhere += "and combustible IN(" & VarCobertura.combustible & ") "
                Else
                    strWhere += "where combustible IN(" & VarCobertura.combustible & ") "
                End If
            End If

            ' The script first copies datos into #datosD, then runs UserInfo.strUpdateModelos,
            ' then the coverage statements, so everything must run in one batch for the temp
            ' tables to stay visible.
            sqlcubo = "select * into #datosD from datos " & UserInfo.strUpdateModelos & str_sql & strWhere

        Catch ex As Exception
            MessageBox.Show("Error Generando Informe: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try
        Return True
    End Function

#End Region

End Module
