Imports PELRAVEL_Base
Imports PELRAVEL_Base.Seguridad

Partial Module Funciones

    ''' <summary>
    ''' Funciones de base de datos utilizadas en varias partes del programa.
    ''' </summary>
    Public Function PopulateRecordset(Optional ByVal senderName As String = "", Optional ByVal MarcaEfectividad As String = "", Optional ByVal Ventas As Boolean = False, Optional ByVal isMapaDundas As Boolean = False) As Boolean

        Dim strServicio As String = ""
        Dim strClsMat As String = ""
        Dim sqlW As String = ""
        Dim strPfPj As String = ""
        Dim tmpHaving As String = ""
        Dim sFechaDesde As String

        ' The brand-group counter is reset and the result starts True. Every path that avoids the
        ' explicit False exits below reports success, including the early returns in the sales
        ' block.
        varGrupoMarca = 0
        PopulateRecordset = True

        'Construimos la Efectividad
        Dim cubos As String = ""
        ' The three axis strings are joined in vertical, horizontal, filter order. Each non-empty
        ' one adds a trailing comma.
        If VarCubo.VarCuboV <> "" Then cubos += VarCubo.VarCuboV & ","
        If VarCubo.VarCuboH <> "" Then cubos += VarCubo.VarCuboH & ","
        If VarCubo.VarCuboF <> "" Then cubos += VarCubo.VarCuboF & ","

        If cubos <> "" Then
            ' Only the final comma is dropped. Example: V "marca", H empty and F "fecha" give
            ' "marca,fecha," and then "marca,fecha".
            cubos = Left(cubos, Len(cubos) - 1)
        End If

        ' Split gives one element per axis entry. With no axes it returns a single empty string
        ' rather than an empty array.
        Dim vecEfectividad As Object = Split(cubos, ",")

        ' Effectiveness columns are built only when the caller passes the same non-empty sender
        ' name held in VarConsultas. Any other call clears them in the Else branch.
        If senderName = VarConsultas.SenderName And VarConsultas.SenderName <> "" Then

            Dim DimDenegada As String = "" 'Apartado que se esta haciendo, no puede estar denegada la dimension tambien
            ' Either denied-dimension check shows a warning and returns False before any query
            ' text is built.
            If GenerarCubos.DimensionesDenegadas(DimDenegada) Then
                MsgBox("No puede estar la dimension " & DimDenegada & " para calcular la efectividad", MsgBoxStyle.Exclamation, "Simmix")
                PopulateRecordset = False
                Exit Function
            Else
                If GenerarCubos.DimensionesGruposMarcasDenegadas() Then
                    MsgBox("No pueden estar los grupos de marcas en las dimensiones para calcular la efectividad", MsgBoxStyle.Exclamation, "Simmix")
                    PopulateRecordset = False
                    Exit Function
                End If
            End If

            ' The code after this call reads SelectEfectividad as the opening of the select and
            ' GroupEfectividad as the suffix of the grouping.
            ConstruirEfectividad(vecEfectividad, MarcaEfectividad, SelectEfectividad, GroupEfectividad)
        Else
            SelectEfectividad = ""
            GroupEfectividad = ""
        End If

        'ConstruirG
        SelectG = ""
        ' These module-level fragments are emptied so text left from a previous call cannot leak
        ' into this one before ConstruirG and the later steps fill them.
        WhereG = ""
        GroupG = ""
        SelectGPob = ""
        GroupGPob = ""
        SelectGPob2 = ""
        WhereGPob2 = ""
        GroupGPob2 = ""

        ' A False from ConstruirG ends the build with False, and sqlcubo and sqlMapas are not
        ' touched on that path.
        If Not ConstruirG(vecEfectividad, SelectG, WhereG, GroupG, SelectGPob, GroupGPob) Then
            PopulateRecordset = False
            Exit Function
        End If

        If SelectEfectividad <> "" Then
            ' SelectEfectividad already opens the statement, so every case-sensitive "Select" in
            ' SelectG is removed and the brand is added to the grouping.
            SelectG = SelectG.Replace("Select", "")
            GroupG += ",marca"
        End If

        'ConstruirM
        SelectM = ""
        Dim tmpWhereM As String = ""
        Dim tmpMatrix As String = ""
        GroupM = ""

        ConstruirM(vecEfectividad, SelectM, tmpWhereM, tmpMatrix, GroupM)

        SelectT = ""

        Dim BaseVentas_matricula As String = ""
        Dim BaseVentas_vehimatr As String = ""
        Dim BaseVentas As String = ""

        'construirT
        If senderName = "BarMenuEfectividad" Then
            ' The effectiveness menu passes True and turns map mode off. "Población" forwards its
            ' own name. Any other sender passes the map flag with an empty name.
            ConstruirT(SelectT, BaseVentas_matricula, BaseVentas_vehimatr, BaseVentas, True, False, "")
        ElseIf senderName = "Población" Then
            ConstruirT(SelectT, BaseVentas_matricula, BaseVentas_vehimatr, BaseVentas, False, isMapaDundas, senderName)
        Else
            ConstruirT(SelectT, BaseVentas_matricula, BaseVentas_vehimatr, BaseVentas, False, isMapaDundas, "")
        End If

        'construirP
        strServicio = ""
        sqlW = ""
        strPfPj = ""
        strClsMat = ""

        ' The four strings are emptied and handed to ConstruirP in the order service, where,
        ' person type, registration class.
        ConstruirP(strServicio, sqlW, strPfPj, strClsMat)

        ' The map measure label depends only on the product.
        If UserInfo.Product = "galvaliaVO_2012" Then
            medidaMapa = "Transferencias"
        Else
            medidaMapa = "Matriculaciones"
        End If

        ' SelectTmapas is copied before the region deletes are appended, so the map statement
        ' built from it never carries those deletes.
        SelectTmapas = SelectT

        ' For region-name grouping, two DELETE statements remove rows whose agtr is Chr(158) & "
        ' RESTO". The first removes rows whose province lies in a selected region of the user's
        ' network. The second removes rows whose region name is not among the region 0 names.
        If agrTerritorio = "rnombre" Then
            SelectT &= " delete from #tempT "
            SelectT &= "where idprov in (select idprov "
            SelectT &= "FROM idr_idp_redes_7 "
            SelectT = SelectT & "WHERE  ID_RED = " & UserInfo.idRed & " and IDREGION in (" & VarTerritorio.Var_Region & ")) and agtr =  '" & Chr(158) & " RESTO' "
            SelectT &= "delete from #tempT "
            SelectT &= "where rnombre not in (select nombre "
            SelectT &= "FROM   region_redes_7 "
            SelectT = SelectT & "WHERE  ID_RED = " & UserInfo.idRed & " and IDREGION in (0)) and agtr =  '" & Chr(158) & " RESTO' "
        End If

        ' The insert writes product, unique user id, product and territory groups, the postcode
        ' left-padded to five digits (8001 becomes 08001) and Matricul as SUM(mmes * split). The
        ' trailing "(Select ... fecha, " opens the inner matrix query that the following lines
        ' complete.
        sqlMapas = SelectTmapas & "insert into administracionOnline.dbo.usrDatosMapas select '" & UserInfo.Product & "','" & UserInfo.IdUnico & "', mercado, seg, subseg, marca, nprov, T.nmuni, RIGHT('00000'+CAST(T.cpost AS VARCHAR(5)),5) as cpost,  CONVERT( FLOAT, SUM(mmes * split)) AS Matricul  from SEG_ID_SEGMENTACIONES,#datosD datos, (Select PRICARID,idprov,nmuni ,cpost ,fecha, "

        'Ponemos los grupos de marca que correspondan.
        If agrProducto = "marca" Then
            ' With brand grouping, every "marca," in the text so far is replaced by the fragment
            ' ConstruirSelectG returns for Marca.
            Dim Tablaux As String = GenerarCubos.ConstruirSelectG("Marca")
            sqlMapas = sqlMapas.Replace("marca,", Tablaux)
        Else 'agr if
            'Cuando no existe el agrupador Marca existe el grupo de Marcas?
            If UserInfo.GruposMarcas <> "" Then
                ' The user's brand groups form a comma list, and the first one found in any axis
                ' string is used. Contains is a substring test, so a group name inside a longer
                ' axis entry also matches.
                Dim vecGruposMarcas() As String = UserInfo.GruposMarcas.Split(","c)
                Dim bolExisteGrupoMarcas As Boolean = False
                Dim GrupoMarcas As String = ""
                For i As Integer = 0 To vecGruposMarcas.Length - 1
                    If VarCubo.VarCuboV.Contains(vecGruposMarcas(i)) OrElse VarCubo.VarCuboH.Contains(vecGruposMarcas(i)) OrElse VarCubo.VarCuboF.Contains(vecGruposMarcas(i)) Then
                        bolExisteGrupoMarcas = True
                        GrupoMarcas = vecGruposMarcas(i).ToString
                        Exit For
                    End If
                Next
                If bolExisteGrupoMarcas Then 'Si el grupo de Marcas que existe en la consulta es un grupo de marcas que usa este usuario(Teniendo en cuenta que el agrupador marca no esta creado
                    Dim SelMarcas As String = ""
                    Dim inicioMarcas As String = ""
                    Dim finMarcas As String = ""
                    Dim sqlGrupoMarcas As String = ""

                    inicioMarcas = "marca=CASE "
                    finMarcas = "ELSE  '" + Chr(158) + " RESTO' END"

                    ' Each value placed in this lookup has its single quotes doubled so it stays
                    ' one SQL string literal.
                    Dim select_g As String = "SELECT * FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' And NOMBREGRUPO = '" & Replace(GrupoMarcas, "'", "''") & "'"

                    Dim DsGrupoMarcas As New DataSet
                    DsGrupoMarcas = WebDs.MyReader(select_g, True, "WEBDS_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

                    ' Each returned row adds its Sel text in row order, with double quotes turned
                    ' into single quotes. Together these texts sit between CASE and ELSE.
                    For i As Integer = 0 To DsGrupoMarcas.Tables("Table").Rows.Count - 1
                        SelMarcas &= DsGrupoMarcas.Tables("Table").Rows(i)("Sel").ToString.Replace("""", "'")
                    Next

                    ' With no rows or only empty Sel values, the map query is unchanged. Otherwise
                    ' every "marca" already in it becomes the CASE expression. The outer GROUP BY
                    ' with plain marca is appended later, so it is not rewritten.
                    If SelMarcas <> "" Then
                        sqlGrupoMarcas = inicioMarcas & SelMarcas & finMarcas
                        sqlMapas = sqlMapas.Replace("marca", sqlGrupoMarcas)
                    End If
                End If
            End If
        End If

        ' The inner query carries sum(mmes) only for registration or used-vehicle measures.
        If is_Matricul("") Or is_VO("") Then

            sqlMapas = sqlMapas & "sum(mmes) as mmes,"

        End If

        ' Both branches end with a comma. The channel expression is the user's brand channel text
        ' when that is enabled and non-empty, otherwise can.canales.
        If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
            sqlMapas = sqlMapas & UserInfo.CanalesMarca & " as canales,"
        Else
            sqlMapas = sqlMapas & "can.canales,"
        End If

        ' This drops the trailing comma that the channel step always leaves.
        sqlMapas = Left(sqlMapas, Len(sqlMapas) - 1)
        sqlMapas = sqlMapas & " from matrix_s "
        sqlMapas = sqlMapas & ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "') CAN "

        ' Municipality and postcode stay in the inner and outer grouping only when SelectM refers
        ' to them. Otherwise map rows are grouped down to province. The STR*TABLAMATRIX*STR token
        ' in tmpMatrix becomes matrix_s, and the channel table is joined on channel, subchannel
        ' and data type.
        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
            sqlMapas = sqlMapas & tmpMatrix.Replace("STR*TABLAMATRIX*STR", "matrix_s") & " AND CAN.CANALES=matrix_s.CANALES AND CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND CAN.RENTING =matrix_s.TIPO_DATO   group by PRICARID ,fecha,idprov ,nmuni ,cpost,"
            If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                sqlMapas = sqlMapas & UserInfo.CanalesMarca & " ) M,"
            Else
                sqlMapas = sqlMapas & "can.canales ) M,"
            End If
            sqlMapas = sqlMapas & " #tempT T "
            sqlMapas = sqlMapas & WhereG & " group by mercado,seg,subseg,marca,nprov,T.nmuni,T.cpost"
        Else
            sqlMapas = sqlMapas & tmpMatrix.Replace("STR*TABLAMATRIX*STR", "matrix_s") & " AND CAN.CANALES=matrix_s.CANALES AND CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND CAN.RENTING =matrix_s.TIPO_DATO   group by PRICARID ,fecha,idprov,"
            If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                sqlMapas = sqlMapas & UserInfo.CanalesMarca & " ) M,"
            Else
                sqlMapas = sqlMapas & "can.canales ) M,"
            End If
            sqlMapas = sqlMapas & " #tempT T "
            sqlMapas = sqlMapas & WhereG & " group by mercado,seg,subseg,marca,nprov"
        End If
        ' Every ",fecha" is removed, which drops the date from the inner select and grouping so
        ' months are summed together. Example: "PRICARID ,fecha,idprov" becomes "PRICARID
        ' ,idprov".
        sqlMapas = Replace(sqlMapas, ",fecha", "")

        'Having
        tmpHaving = " Having "

        ' Each active measure adds a non-zero test followed by "or ", and the last three
        ' characters are then cut. Example: with both measures the clause is " Having sum(mmes)<>0
        ' or sum(mmesa)<>0 ". With neither, no HAVING is added.
        If is_Matricul("") Or is_VO("") Then
            tmpHaving = tmpHaving & "sum(mmes)<>0 or "
        End If

        If is_Matr_aa() Or is_VO_aa() Then
            tmpHaving = tmpHaving & "sum(mmesa)<>0 or "
        End If

        If tmpHaving <> " Having " Then
            tmpHaving = Left(tmpHaving, Len(tmpHaving) - 3)
        Else
            tmpHaving = ""
        End If

        ' Without a territory statement there is no #tempT, so the idprov join is taken out of
        ' WhereG. The removal matches only that exact text, spaces included.
        If SelectT = "" Then

            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")

            'construimos el sql cubo
            sqlcubo = SelectEfectividad & SelectG
            sqlcubo = sqlcubo & " from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M"

            'Nuevas tablas
            If is_Servicio() Then
                sqlcubo = sqlcubo & ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
            End If

            If is_TipoMatricula() Then
                sqlcubo = sqlcubo & ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
            End If

            If is_Actividad() Then
                sqlcubo = sqlcubo & ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
            End If

            If Not is_Servicio() And Not is_TipoMatricula() And Not is_Actividad() Then
                sqlcubo = SelectEfectividad & SelectG & " from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M "
            End If

            ' The clauses follow in the order where, group, having, then the effectiveness
            ' grouping suffix.
            sqlcubo = sqlcubo & WhereG & GroupG & tmpHaving & GroupEfectividad

            ' The fuel price join needs the inner result to expose fuel, fecha and TotalConsumo.
            ' Rows with no price for that fuel and month get a pricex of 0 through isnull.
            If is_GastoMedioMed() Then 'Para el gasto medio necesitamos el precio del combustible($/litro) para calcular el gasto total en combustible

                sqlcubo = "select *,isnull(price*TotalConsumo*1.0,0) as pricex from ( " & sqlcubo & ") t1 left join administracionOnline.dbo.fuelprices f on t1.fuel=f.fuel and year(t1.fecha)=year(f.fechafuelprice) and month(t1.fecha)=month(f.fechafuelprice)"

            End If

        Else
            ' Here the territory statement runs first, and the main query then joins its #tempT as
            ' T.
            sqlcubo = SelectT & " "

            If SelectEfectividad.Length > 0 Then
                ' Effectiveness references to m.nmuni and m.cpost are moved to alias a.
                SelectEfectividad = SelectEfectividad.Replace("m.nmuni", "a.nmuni")
            End If
            If GroupEfectividad.Length > 0 Then
                GroupEfectividad = GroupEfectividad.Replace("m.nmuni", "a.nmuni")
            End If
            If SelectEfectividad.Length > 0 Then
                SelectEfectividad = SelectEfectividad.Replace("m.cpost", "a.cpost")
            End If
            If GroupEfectividad.Length > 0 Then
                GroupEfectividad = GroupEfectividad.Replace("m.cpost", "a.cpost")
            End If

            If senderName = "Población" Then
                ' The last character of SelectGPob2 is cut, and three columns are added before an
                ' open "FROM (". Example: 250 registrations over a population of 100000 give
                ' 250*10000/100000 = 25.00 as the rate.
                SelectGPob2 = SelectGPob2.Substring(0, SelectGPob2.Length - 1) & _
                             ",sum(a.mmes) as [Matricul.]," & _
                             "sum(b.Pob) as [Pobl.]," & _
                             " CAST(sum(a.mmes)*10000/sum(b.Pob) AS NUMERIC(10,2))  " & _
                             "as [Tasa Pob.(x10000)] FROM ("
                sqlcubo &= " SELECT " & SelectGPob2
            End If

            ' This has the same structure as the branch without a territory statement, with #tempT
            ' T added to the from list and the fuel-price wrapper closed after the grouping.
            If is_GastoMedioMed() Then 'Para el gasto medio necesitamos el precio del combustible($/litro) para calcular el gasto total en combustible

                sqlcubo &= "select *,isnull(price*TotalConsumo*1.0,0) as pricex from ( "
                sqlcubo = sqlcubo & SelectEfectividad & SelectG & " from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M, #tempT T "
                If is_Servicio() Then
                    sqlcubo = sqlcubo & ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
                End If

                If is_TipoMatricula() Then
                    sqlcubo = sqlcubo & ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
                End If

                If is_Actividad() Then
                    sqlcubo = sqlcubo & ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
                End If

                sqlcubo = sqlcubo & WhereG & GroupG & tmpHaving & GroupEfectividad
                sqlcubo &= ") t1 left join administracionOnline.dbo.fuelprices f on t1.fuel=f.fuel and year(t1.fecha)=year(f.fechafuelprice) and month(t1.fecha)=month(f.fechafuelprice)"
            Else
                sqlcubo = sqlcubo & SelectEfectividad & SelectG & " from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M, #tempT T "
                If is_Servicio() Then
                    sqlcubo = sqlcubo & ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
                End If

                If is_TipoMatricula() Then
                    sqlcubo = sqlcubo & ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
                End If

                If is_Actividad() Then
                    sqlcubo = sqlcubo & ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
                End If

                sqlcubo = sqlcubo & WhereG & GroupG & tmpHaving & GroupEfectividad

            End If

        End If

        ' Accumulated modes append a second query through UNION ALL. It counts from the start of
        ' the calendar year, or, for the Japanese variant, from the April that opens the fiscal
        ' year.
        If is_Acumulado(False) Or is_AcumuladoJapones(False) Then

            Dim TablaTempPob As String = ""

            ' #tempT joins the accumulated part only when a territory statement exists and is not
            ' just the bare alias text.
            If SelectT <> "" AndAlso SelectT <> " #tempT T " Then
                TablaTempPob = ", #tempT T "
            End If

            sFechaDesde = selAñoHasta & "0101"
            ' Example: with end month 2 the start is the previous year followed by 0401. With
            ' month 5 it is the end year followed by 0401.
            If is_AcumuladoJapones(False) Then
                If selMesHasta < 4 Then
                    sFechaDesde = CDbl(selAñoHasta) - 1 & "0401"
                Else
                    sFechaDesde = selAñoHasta & "0401"
                End If
            End If

            SelectM = "(" & SelectM & ") M "

            ' Only the first "between '<start>'" in SelectM is changed, so later date ranges stay
            ' as built. If the text is absent, the accumulated part keeps the original start.
            Dim selectAcum As String = Replace(SelectM, "between '" & VarConsultas.FechaDesdeFormat2 & "'", "between '" & sFechaDesde & "'", 1, 1)

            ' SelectG_Acum is module level, and ",agtr " is appended to whatever it already holds.
            If agrTerritorio <> "" Then
                SelectG_Acum &= ",agtr "
            End If

            sqlcubo = sqlcubo & " union all "
            If is_GastoMedioMed() Then 'Para el gasto medio necesitamos el precio del combustible($/litro) para calcular el gasto total en combustible

                sqlcubo &= "select *,isnull(price*TotalConsumo*1.0,0) as pricex from ( "
                sqlcubo &= SelectG_Acum

                ' The age expression in GroupG contains ",fecha", so it is swapped for ABCDEFGHIJ,
                ' every other ",fecha" is removed, and the expression is restored. This drops the
                ' date grouping while the age case keeps its fecha argument.
                sqlcubo = sqlcubo & " from SEG_ID_SEGMENTACIONES,#datosD datos," & selectAcum & TablaTempPob & WhereG & Replace(Replace(Replace(GroupG, "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,", "ABCDEFGHIJ,"), ",fecha", ""), "ABCDEFGHIJ,", "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,") & tmpHaving
                sqlcubo &= ") t2 left join administracionOnline.dbo.fuelprices f on t2.fuel=f.fuel and year(t2.fecha)=year(f.fechafuelprice) and month(t2.fecha)=month(f.fechafuelprice)"

            Else

                sqlcubo &= SelectG_Acum

                ' The accumulated part reuses WhereG and the having clause. This non-fuel variant
                ' ends with a semicolon.
                sqlcubo = sqlcubo & " from SEG_ID_SEGMENTACIONES,#datosD datos," & selectAcum & TablaTempPob & WhereG & Replace(Replace(Replace(GroupG, "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,", "ABCDEFGHIJ,"), ",fecha", ""), "ABCDEFGHIJ,", "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,") & tmpHaving & ";"

            End If

        End If

        ' #datosD is created from datos first, then the model update text runs, because every
        ' query part above reads #datosD.
        sqlcubo = "select * into #datosD from datos " & UserInfo.strUpdateModelos & sqlcubo

        '#Dias fin de año móvil actual - fecha desde(fechaDesdeMinimo)
        Dim vartmp As Long()
        ReDim vartmp(1)
        Dim varMHasta As String

        If selMesHasta < 10 Then
            varMHasta = "0" & CStr(selMesHasta)
        Else
            varMHasta = CStr(selMesHasta)
        End If

        ' vartmp(0) is the moving-year end as a Long. CLng throws if that value is not numeric.
        vartmp(0) = CLng(fechaFinAñoMovil)

        ' Only the start month feeds vartmp(1). It is padded to two digits, so month 3 makes a
        ' six-digit yyyymm number ending in 03.
        If selMesDesde < 10 Then
            varMHasta = "0" & CStr(selMesDesde)
        Else
            varMHasta = CStr(selMesDesde)
        End If

        vartmp(1) = CLng(selAñoDesde & varMHasta)

        ' For sales, the first table family found is replaced by the sales database table, and the
        ' function returns True at once, skipping both rewrites below. Longer names are tested
        ' first because replacing "matrix_s" would also hit "matrix_sm" and leave a stray "m".
        If Ventas Then

            Dim BbDd As String = "[" & UserInfo.bbddVentas & "].dbo.Ventas_" & UserInfo.MarcasVentas

            If InStr(1, sqlcubo, "matrix_sm") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_sm", BbDd)
                UserInfo.tableQuery = "matrix_asm"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_sp") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_sp", BbDd)
                UserInfo.tableQuery = "matrix_asp"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_s") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_s", BbDd)
                UserInfo.tableQuery = "matrix_as"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_m") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_m", BbDd)
                UserInfo.tableQuery = "matrix_am"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_p") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_p", BbDd)
                UserInfo.tableQuery = "matrix_ap"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix", BbDd)
                UserInfo.tableQuery = "matrix_a"
                Exit Function
            End If

        End If

        ' When both values are yyyymm numbers, a difference of 100 is twelve months. A range
        ' shorter than that switches the query to the _a table of the same family. A start exactly
        ' twelve months earlier gives 100 and keeps the original table.
        If vartmp(0) - vartmp(1) < 100 Then

            If InStr(1, sqlcubo, "matrix_sm") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_sm", "matrix_asm")
                UserInfo.tableQuery = "matrix_asm"
            ElseIf InStr(1, sqlcubo, "matrix_sp") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_sp", "matrix_asp")
                UserInfo.tableQuery = "matrix_asp"
            ElseIf InStr(1, sqlcubo, "matrix_s") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_s", "matrix_as")
                UserInfo.tableQuery = "matrix_as"
            ElseIf InStr(1, sqlcubo, "matrix_m") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_m", "matrix_am")
                UserInfo.tableQuery = "matrix_am"
            ElseIf InStr(1, sqlcubo, "matrix_p") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_p", "matrix_ap")
                UserInfo.tableQuery = "matrix_ap"
            ElseIf InStr(1, sqlcubo, "matrix") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix", "matrix_a")
                UserInfo.tableQuery = "matrix_a"

            End If

        End If

        ' Chassis queries or company subchannels fold _p and _m tables back into their base
        ' family, including the _a tables set just above. The branches are exclusive, so only the
        ' first listed match is rewritten. Only sqlcubo changes here; sqlMapas keeps matrix_s.
        If is_Bastidor() Or UserInfo.defSubcanalesEmpresa Then

            If InStr(1, sqlcubo, "matrix_p") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_p", "matrix")
                UserInfo.tableQuery = "matrix"
            ElseIf InStr(1, sqlcubo, "matrix_m") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_m", "matrix")
                UserInfo.tableQuery = "matrix"
            ElseIf InStr(1, sqlcubo, "matrix_sp") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_sp", "matrix_s")
                UserInfo.tableQuery = "matrix_s"
            ElseIf InStr(1, sqlcubo, "matrix_sm") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_sm", "matrix_s")
                UserInfo.tableQuery = "matrix_s"
            ElseIf InStr(1, sqlcubo, "matrix_ap") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_ap", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
            ElseIf InStr(1, sqlcubo, "matrix_am") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_am", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
            ElseIf InStr(1, sqlcubo, "matrix_asp") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_asp", "matrix_as")
                UserInfo.tableQuery = "matrix_as"
            ElseIf InStr(1, sqlcubo, "matrix_asm") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_asm", "matrix_as")
                UserInfo.tableQuery = "matrix_as"
            End If

        End If

    End Function

End Module
