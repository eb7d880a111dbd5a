Imports Microsoft.VisualBasic.PowerPacks
Imports DevExpress.Utils.Menu

Partial Module Funciones

    ''' <summary>
    ''' Builds the SQL for the current report selection into shared module-level strings: sqlcubo
    ''' for the pivot, sqlMapas for the map insert, and SelectG/WhereG/GroupG and the efectividad
    ''' parts. The assembled pieces come from the Construir* helpers. Returns False only when an
    ''' efectividad dimension check fails or ConstruirG fails. Every later Exit Function leaves the
    ''' result True, with sqlcubo already rewritten and UserInfo.tableQuery naming the table variant
    ''' swapped in.
    ''' </summary>
    Function PopulateRecordset(Optional senderName As String = "", Optional MarcaEfectividad As String = "", Optional Ventas As Boolean = False, Optional isMapaDundas As Boolean = False) As Boolean
        Dim fechaHasta As String
        Dim sqlM_Acum As String
        Dim fromM As String
        Dim whereM As String
        Dim sqlhavingg As String = ""
        Dim selectPob As String = ""
        Dim GroupPob As String = ""
        Dim fromPob As String = ""
        Dim wherePob As String = ""
        Dim fromTerritorio As String
        Dim whereT As String
        Dim GroupT As String
        Dim objDimensionesTot As Object

        'obtiene todas las dimensiones seleccionadas
        Dim strDimensionesTot As String = ""
        ' Joins the non-empty axis strings of VarCubo in V, H, F order with commas. For example, V
        ' "marca", H empty and F "prov" give "marca,prov," before trimming, then split into two
        ' elements.
        If Not VarCubo.VarCuboV = "" Then strDimensionesTot = strDimensionesTot & VarCubo.VarCuboV & ","
        If Not VarCubo.VarCuboH = "" Then strDimensionesTot = strDimensionesTot & VarCubo.VarCuboH & ","
        If Not VarCubo.VarCuboF = "" Then strDimensionesTot = strDimensionesTot & VarCubo.VarCuboF & ","
        ' The guard keeps Left from being asked for a negative length when no axis has dimensions.
        If Not strDimensionesTot = "" Then strDimensionesTot = Left(strDimensionesTot, Len(strDimensionesTot) - 1)
        objDimensionesTot = Split(strDimensionesTot, ",")

        ' varGrupoMarca is reset on every call. The result starts True and only the early failures
        ' below turn it False.
        varGrupoMarca = 0
        PopulateRecordset = True

        '-----------------------
        'SACAR EFECTIVIDAD -
        '-----------------------

        'Si en el informe está la medida efectividad

        If (senderName = VarConsultas.SenderName) And (Not VarConsultas.SenderName = "") Then
            Dim objDim As String
            objDim = ""
            ' objDim is handed to the check so the message can name the dimension that blocks the
            ' calculation.
            If DimensionesDenegadas(objDim) = True Then
                MsgBox("No puede estar la dimension " + objDim + " para calcular la efectividad", MsgBoxStyle.Exclamation, "Simmix")
                PopulateRecordset = False
                Exit Function
            End If
            If DimensionesGruposMarcasDenegadas() = True Then
                MsgBox("No pueden estar los grupos de marcas en las dimensiones para calcular la efectividad", MsgBoxStyle.Exclamation, "Simmix")
                PopulateRecordset = False
                Exit Function
            End If

            ' ConstruirEfectividad fills SelectEfectividad and GroupEfectividad. The first goes in
            ' front of the select list and the second after the HAVING clause when the cube query
            ' is assembled.
            ConstruirEfectividad(objDimensionesTot, MarcaEfectividad, SelectEfectividad, GroupEfectividad)
        Else
            SelectEfectividad = ""
            GroupEfectividad = ""
        End If


        '------------------------
        'PREPARAR SELECT DE G --- CONSTRUIR SQLG
        '-----------------------
        SelectG = ""
        ' These are module-level strings, so they are cleared before ConstruirG fills them;
        ' otherwise text from the previous report would remain.
        WhereG = ""
        GroupG = ""
        SelectGPob = ""
        GroupGPob = ""
        SelectGPob2 = ""
        WhereGPob2 = ""
        GroupGPob2 = ""
        ' Without a valid G part there is no select list to build on, so the method stops with
        ' False.
        If Not ConstruirG(objDimensionesTot, SelectG, WhereG, GroupG, SelectGPob, GroupGPob) Then
            PopulateRecordset = False
            Exit Function
        End If


        ' SelectEfectividad already opens the SELECT, so every case-sensitive "Select" is removed
        ' from SelectG to merge both into one list. marca is added to the grouping the efectividad
        ' columns need.
        If SelectEfectividad <> "" Then
            SelectG = SelectG.Replace("Select", "")
            GroupG = GroupG & ",marca"
        End If

        '----------------------------------------------------------
        'PREPARAR SELECT DE METRICAS ACUMULADO MES ACTUAL -- CONSTRUIR SQLM
        '----------------------------------------------------------

        SelectM = ""
        whereM = ""
        fromM = ""
        GroupM = ""
        ' ConstruirM fills the metrics subquery and its from, where and group parts. The subquery
        ' becomes the derived table M in both the cube and the map queries.
        ConstruirM(objDimensionesTot, SelectM, whereM, fromM, GroupM)

        '------------------------------------------------------------
        'PREPARAR SELECT DE RELACION ENTRE PROVINCIAS- CONSTRUIR SQLT
        '------------------------------------------------------------
        SelectT = ""
        fromTerritorio = ""
        whereT = ""
        GroupT = ""
        ' ConstruirT builds the script that fills #tempT with the territory rows. Only
        ' "BarMenuEfectividad" passes True for the first flag and False for the map flag; only
        ' "Población" passes its own name through.
        If senderName = "BarMenuEfectividad" Then
            ConstruirT(SelectT, fromTerritorio, whereT, GroupT, True, False, "")
        ElseIf senderName = "Población" Then
            ConstruirT(SelectT, fromTerritorio, whereT, GroupT, False, isMapaDundas, senderName)
        Else
            ConstruirT(SelectT, fromTerritorio, whereT, GroupT, False, isMapaDundas, "")
        End If

        '----------------------------------------------------------------
        'PREPARAR SELECT DE POBLACIONES- CONSTRUIR SQLP
        '----------------------------------------------------------------

        selectPob = ""
        fromPob = ""
        wherePob = ""
        GroupPob = ""
        ' ConstruirP fills the local population strings.
        ConstruirP(selectPob, fromPob, wherePob, GroupPob)

        '-------------------------------------------------------
        'CONSTRUCCION DEL SELECT
        '-------------------------------------------------------

        If UserInfo.Product = "galvaliaVO_2012" Then
            medidaMapa = "Transferencias"
        Else
            medidaMapa = "Matriculaciones"
        End If

        ' The territory script is saved before the rnombre deletes are appended, so the map query
        ' works on the unfiltered #tempT.
        SelectTmapas = SelectT
        ' When territory is grouped by rnombre, two deletes run after #tempT is filled. The first
        ' removes "RESTO" rows whose province is in the selected regions of the user's network.
        ' The second removes "RESTO" rows whose rnombre is not a region-0 name of that network.
        If agrTerritorio = "rnombre" Then
            SelectT = SelectT & " delete from #tempT "
            SelectT = SelectT & "where idprov in (select idprov "
            SelectT = SelectT & "FROM idr_idp_redes_7 "
            SelectT = SelectT & "WHERE  ID_RED = " & UserInfo.idRed & " and IDREGION in (" & VarTerritorio.Var_Region & ")) and agtr =  '" & Chr(158) & " RESTO' "
            SelectT = SelectT & "delete from #tempT "
            SelectT = SelectT & "where rnombre not in (select nombre "
            SelectT = SelectT & "FROM   region_redes_7 "
            SelectT = SelectT & "WHERE  ID_RED = " & UserInfo.idRed & " and IDREGION in (0)) and agtr =  '" & Chr(158) & " RESTO' "
        End If

        ''------ Pruebas para los mapas de forma rapida -----
        sqlMapas = SelectTmapas


        ' The inner select list is left open with a trailing comma, so the measure and channel
        ' columns below can be appended. The last comma is cut before " from matrix_s".
        sqlMapas += "insert into administracionOnline.dbo.usrDatosMapas select '" & UserInfo.Product & "','" & UserInfo.IdUnico & "', mercado, " _
            & "seg, subseg, marca, nprov, T.nmuni, T.cpost, " _
            & " CONVERT(FLOAT,sum(mmes*split*1.0)) as Matricul " _
            & " from SEG_ID_SEGMENTACIONES ,#datosD datos, (Select PRICARID,idprov,nmuni ,cpost ,fecha, "


        ' With brand grouping, every "marca," already in sqlMapas, including any inside the
        ' territory script, is replaced by the expression ConstruirSelectG returns for Marca.
        If agrProducto = "marca" Then
            Dim selectGmapa As String
            selectGmapa = ConstruirSelectG("Marca")
            sqlMapas = sqlMapas.Replace("marca,", selectGmapa)
        ElseIf Not UserInfo.GruposMarcas = "" Then
            ' Otherwise the user's brand groups are checked against the three axis strings.
            ' Contains is a substring test, so a group name that is part of a longer dimension
            ' name also matches. The loop stops at the first match.
            Dim strDimensiones() As String = UserInfo.GruposMarcas.Split(",")
            Dim Denegado As Boolean = False
            Dim GrupoM As String = ""

            For i As Integer = 0 To strDimensiones.Length - 1 Step 1
                If VarCubo.VarCuboV.Contains(strDimensiones(i)) OrElse VarCubo.VarCuboH.Contains(strDimensiones(i)) OrElse VarCubo.VarCuboF.Contains(strDimensiones(i)) Then
                    Denegado = True
                    GrupoM = strDimensiones(i).ToString()
                    Exit For

                End If
            Next

            If Denegado Then
                Dim strCaseM As String = ""
                Dim strCaseMEnd As String = ""
                Dim strCaseSelect As String = ""
                Dim strCaseSelectTot As String = ""
                strCaseM = "marca=CASE "
                strCaseMEnd = "ELSE  '" & Chr(158) & " RESTO' END"


                Dim rs As New Data.DataSet
                Dim strSelect As String

                ' Reads the rows of the matched group for this user, product and database. Quotes
                ' are doubled in the user fields, while GrupoM is appended as it stands.
                strSelect = "SELECT * FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' " &
                    "And NOMBREGRUPO = " & GrupoM


                rs = PELRAVEL_Base.WebDs.MyReader(strSelect, True, "PLACEHOLDER_KEY", "Table", UserInfo.DataBase)

                ' Each row's Sel text, with double quotes turned into single quotes, becomes one
                ' branch. Two rows give "marca=CASE <sel1><sel2>ELSE '… RESTO' END", so brands
                ' outside the group fall into RESTO.
                For i As Integer = 0 To rs.Tables("Table").Rows.Count - 1 Step 1
                    strCaseSelect = strCaseSelect & rs.Tables("Table").Rows(i).Item("Sel").ToString.Replace(Chr(34), "'")

                Next

                If Not strCaseSelect = "" Then
                    strCaseSelectTot = strCaseM & strCaseSelect & strCaseMEnd
                End If

                ' Replace hits every "marca" substring in sqlMapas so far, not only the column
                ' name.
                sqlMapas = sqlMapas.Replace("marca", strCaseSelectTot)
            End If
        End If

        ' mmes is summed in the inner select only for the matriculation or VO measures.
        If is_Matricul("") Or is_VO("") Then
            sqlMapas = sqlMapas + "sum(mmes) as mmes,"
        End If

        ' The channel column is the user's CanalesMarca expression when it is enabled and
        ' non-empty, and can.canales otherwise. The same rule is repeated in the inner GROUP BY
        ' below so the select and the grouping stay in step.
        If UserInfo.UsarCanalesMarca Then
            If (UserInfo.CanalesMarca.Length > 0) Then
                sqlMapas = sqlMapas + UserInfo.CanalesMarca + " as canales,"
            Else
                sqlMapas += "can.canales,"
            End If
        Else
            sqlMapas += "can.canales,"
        End If

        ' Drops the trailing comma left by the last column appended.
        sqlMapas = Left(sqlMapas, Len(sqlMapas) - 1)

        sqlMapas += " from matrix_s "

        ' CAN lists the channel, subchannel and renting rows for this product. The join added
        ' below matches them to matrix_s channel, subchannel and data type.
        sqlMapas = sqlMapas + ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "') CAN "

        ' When the metrics carry municipality or postcode, M is also grouped by nmuni and cpost
        ' and the outer query by T.nmuni and T.cpost. Otherwise both are grouped by province only.
        ' The STR*TABLAMATRIX*STR token in fromM becomes matrix_s.
        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
            sqlMapas = sqlMapas + fromM.Replace("STR*TABLAMATRIX*STR", "matrix_s") & " AND CAN.CANALES=matrix_s.CANALES AND CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND CAN.RENTING =matrix_s.TIPO_DATO   group by PRICARID ,fecha,idprov ,nmuni ,cpost,"
            If UserInfo.UsarCanalesMarca Then
                If UserInfo.CanalesMarca.Length > 0 Then
                    sqlMapas = sqlMapas + UserInfo.CanalesMarca + " ) M,"
                Else
                    sqlMapas += "can.canales ) M,"
                End If
            Else
                sqlMapas += "can.canales ) M,"
            End If

            ' #tempT T supplies nprov and the territory columns; WhereG is expected to carry the
            ' join conditions to M.
            sqlMapas += " #tempT T "
            sqlMapas = sqlMapas + WhereG & " group by mercado,seg,subseg,marca,nprov,T.nmuni,T.cpost"
        Else
            sqlMapas = sqlMapas + fromM.Replace("STR*TABLAMATRIX*STR", "matrix_s") & " AND CAN.CANALES=matrix_s.CANALES AND CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND CAN.RENTING =matrix_s.TIPO_DATO   group by PRICARID ,fecha,idprov,"
            If UserInfo.UsarCanalesMarca Then
                If UserInfo.CanalesMarca.Length > 0 Then
                    sqlMapas = sqlMapas + UserInfo.CanalesMarca + " ) M,"
                Else
                    sqlMapas += "can.canales ) M,"
                End If
            Else
                sqlMapas += "can.canales ) M,"
            End If
            sqlMapas += " #tempT T "
            sqlMapas = sqlMapas + WhereG & " group by mercado,seg,subseg,marca,nprov"
        End If


        ' Removes every ",fecha" in the map SQL so the figures add up over the whole period. For
        ' example, "group by PRICARID ,fecha,idprov" becomes "group by PRICARID ,idprov".
        sqlMapas = Replace(sqlMapas, ",fecha", "")

        ' Each measure present adds "<sum><>0 or ", then the final "or " is cut by taking three
        ' characters off. With both measures the result is " Having sum(mmes)<>0 or sum(mmesa)<>0
        ' ". With neither, the clause is empty.
        sqlhavingg = " Having "

        If is_Matricul("") Or is_VO("") Then sqlhavingg = sqlhavingg + "sum(mmes)<>0 or "
        If is_Matr_aa() Or is_VO_aa() Then sqlhavingg = sqlhavingg + "sum(mmesa)<>0 or "
        If sqlhavingg <> " Having " Then sqlhavingg = Left(sqlhavingg, Len(sqlhavingg) - 3) Else sqlhavingg = ""

        'Para la tabla y gráfico de mercado no hay Provincia
        'Si se va por provincia
        If SelectT = "" Then
            ' Without a territory script #tempT T is not in the FROM, so the province join between
            ' t and m is removed from WhereG.
            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")
            sqlcubo = SelectEfectividad + SelectG & " from SEG_ID_SEGMENTACIONES ,#datosD datos, (" & SelectM & ") M"

            ' The claves subqueries add the description columns for service, registration type and
            ' activity when those dimensions are used.
            If is_Servicio() Then
                sqlcubo += ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
            End If

            If is_TipoMatricula() Then
                sqlcubo += ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
            End If

            If is_Actividad() Then
                sqlcubo += ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
            End If

            ' When none of the three applies, the base text is rebuilt with a trailing space in
            ' place of the one built above.
            If Not is_Servicio() And Not is_TipoMatricula() And Not is_Actividad() Then
                sqlcubo = SelectEfectividad + SelectG & " from SEG_ID_SEGMENTACIONES ,#datosD datos, (" & SelectM & ") M "
            End If


            ' Order matters: WHERE, then GROUP BY, then HAVING, then the efectividad grouping
            ' text.
            sqlcubo = sqlcubo + WhereG + GroupG + sqlhavingg + GroupEfectividad

            If is_GastoMedioMed() Or is_GastoMedioElectMed() Then
                ' The query is wrapped to add fuel cost columns: price times total consumption,
                ' with 0 where no price matches. The price row is joined by fuel and by the year
                ' and month of fecha.
                sqlcubo = "select *,isnull(price*TotalConsumo*1.0,0) as pricex,isnull(price*TotalConsumoElect*1.0,0) as priceElectx from ( " & sqlcubo & ") t1 left join administracionOnline.dbo.fuelprices f on t1.fuel=f.fuel and year(t1.fecha)=year(f.fechafuelprice) and month(t1.fecha)=month(f.fechafuelprice)"
            End If

        Else
            'Si se va por postal o municipio o @regionGeografico
            sqlcubo = SelectT & " "
            ' In the territory path the efectividad municipality and postcode references move from
            ' alias m to alias a.
            If SelectEfectividad.Length > 0 Then SelectEfectividad = SelectEfectividad.Replace("m.nmuni", "a.nmuni")
            If GroupEfectividad.Length > 0 Then GroupEfectividad = GroupEfectividad.Replace("m.nmuni", "a.nmuni")
            If SelectEfectividad.Length > 0 Then SelectEfectividad = SelectEfectividad.Replace("m.cpost", "a.cpost")
            If GroupEfectividad.Length > 0 Then GroupEfectividad = GroupEfectividad.Replace("m.cpost", "a.cpost")

            If (senderName = "Población") Then
                ' For population the select is wrapped in an outer sum. The rate per 10,000 people
                ' is computed as, for example, 50 matriculations over a population of 20000 giving
                ' 50*10000/20000 = 25.00.
                SelectGPob2 = SelectGPob2.Substring(0, SelectGPob2.Length - 1)
                SelectGPob2 += ",sum(a.mmes) as [Matricul.],sum(b.Pob) as [Pobl.], CAST(sum(a.mmes)*10000/sum(b.Pob) AS NUMERIC(10,2))  as [Tasa Pob.(x10000)] FROM ("
                sqlcubo += " SELECT " & SelectGPob2
            End If

            If is_GastoMedioMed() Or is_GastoMedioElectMed() Then
                sqlcubo += "select *,isnull(price*TotalConsumo*1.0,0) as pricex,isnull(price*TotalConsumoElect*1.0,0) as priceElectx from ( "

                ' The territory path runs the #tempT script first in the same batch and adds
                ' #tempT T to the FROM; otherwise the branches match the province-less path.
                sqlcubo = sqlcubo & SelectEfectividad & SelectG & " from SEG_ID_SEGMENTACIONES ,#datosD datos, (" & SelectM & ") M, #tempT T "

                If is_Servicio() Then
                    sqlcubo += ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
                End If

                If is_TipoMatricula() Then
                    sqlcubo += ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
                End If

                If is_Actividad() Then
                    sqlcubo += ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
                End If

                sqlcubo = sqlcubo & WhereG & GroupG & sqlhavingg & GroupEfectividad
                ' The fuel price join is closed after the inner query.
                sqlcubo += ") t1 left join administracionOnline.dbo.fuelprices f on t1.fuel=f.fuel and year(t1.fecha)=year(f.fechafuelprice) and month(t1.fecha)=month(f.fechafuelprice)"
            Else
                sqlcubo = sqlcubo & SelectEfectividad & SelectG & " from SEG_ID_SEGMENTACIONES ,#datosD datos, (" & SelectM & ") M, #tempT T "

                If is_Servicio() Then
                    sqlcubo += ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
                End If

                If is_TipoMatricula() Then
                    sqlcubo += ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
                End If

                If is_Actividad() Then
                    sqlcubo += ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
                End If

                sqlcubo = sqlcubo & WhereG & GroupG & sqlhavingg & GroupEfectividad

            End If

        End If

        ' Accumulated measures add a UNION ALL branch that covers from the start of the year up to
        ' the selection. Japanese accumulation uses an April start: with selMesHasta 2 the start
        ' is the previous year's April 1st, with 5 it is the same year's.
        If is_Acumulado(False) Or is_AcumuladoJapones(False) Then
            Dim strAddTable As String
            strAddTable = ""

            ' The second branch needs #tempT T in its FROM only when a territory script exists and
            ' is not just the bare " #tempT T " text.
            If SelectT <> "" AndAlso SelectT <> " #tempT T " Then strAddTable = ", #tempT T "
            fechaHasta = selAñoHasta & "0101"
            If is_AcumuladoJapones(False) Then
                If selMesHasta < 4 Then
                    fechaHasta = (selAñoHasta - 1) & "0401"
                Else
                    fechaHasta = selAñoHasta & "0401"
                End If
            End If
            ' SelectM is now wrapped as derived table M, with the claves subqueries after it. This
            ' changes the module-level value for later users.
            SelectM = "(" & SelectM & ") M "

            If is_Servicio() Then
                SelectM += ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
            End If

            If is_TipoMatricula() Then
                SelectM += ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
            End If

            If is_Actividad() Then
                SelectM += ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
            End If

            ' Only the first "between '<FechaDesdeFormat2>'" is rewritten (start 1, count 1), so
            ' the range begins at fechaHasta while any later date range is kept.
            sqlM_Acum = Replace(SelectM, "between '" & VarConsultas.FechaDesdeFormat2 & "'", "between '" & fechaHasta & "'", 1, 1)

            ' SelectG_Acum is module-level; agtr is appended so the second branch has the
            ' territory column of the first.
            If Not agrTerritorio = "" Then SelectG_Acum = SelectG_Acum & ",agtr "


            sqlcubo = sqlcubo & " union all "
            If is_GastoMedioMed() Or is_GastoMedioElectMed() Then
                sqlcubo += "select *,isnull(price*TotalConsumo*1.0,0) as pricex,isnull(price*TotalConsumoElect*1.0,0) as priceElectx from ( "
                sqlcubo = sqlcubo & SelectG_Acum
                ' The GroupG text for this branch drops ",fecha" so it aggregates over the whole
                ' range. The edad_usado CASE also contains ",fecha" inside dateadd, so it is
                ' swapped for the ABCDEFGHIJ marker first and restored afterwards.
                sqlcubo = sqlcubo & " from SEG_ID_SEGMENTACIONES ,#datosD datos," & sqlM_Acum & strAddTable & WhereG & Replace(Replace(Replace(GroupG, "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,", "ABCDEFGHIJ,"), ",fecha", ""), "ABCDEFGHIJ,", "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,") & sqlhavingg
                sqlcubo += ") t2 left join administracionOnline.dbo.fuelprices f on t2.fuel=f.fuel and year(t2.fecha)=year(f.fechafuelprice) and month(t2.fecha)=month(f.fechafuelprice)"
            Else
                sqlcubo = sqlcubo & SelectG_Acum
                ' The plain branch ends the batch statement with a semicolon.
                sqlcubo = sqlcubo & " from SEG_ID_SEGMENTACIONES ,#datosD datos," & sqlM_Acum & strAddTable & WhereG & Replace(Replace(Replace(GroupG, "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,", "ABCDEFGHIJ,"), ",fecha", ""), "ABCDEFGHIJ,", "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,") & sqlhavingg & ";"
            End If

        End If

        '--------------------------------------------------------------
        'SELECT PRINCIPAL QUE ORIGINA EL PIVOT
        'Segmentaciones, Mercado, Modelo(+marca+marca2)+ relaciones + indicadores
        '-------------------------------------------------------------

        sqlcubo = "select * into #datosD from datos " & UserInfo.strUpdateModelos & sqlcubo

        ' semi holds two period values compared below. semi(1) is selAñoDesde followed by the
        ' two-digit month, for example month 3 gives year&"03".
        Dim semi(1) As Long
        Dim mesFinal As String

        '-------Consultar periodo actual del Kpi------
        If selMesHasta < 10 Then
            mesFinal = "0" & selMesHasta
        Else
            mesFinal = selMesHasta
        End If
        semi(0) = fechaFinAñoMovil
        '-------Consultar periodo actual-1 del Kpi------
        If selMesDesde < 10 Then
            mesFinal = "0" & selMesDesde
        Else
            mesFinal = selMesDesde
        End If
        semi(1) = selAñoDesde & mesFinal


        '----------
        If Ventas Then
            Dim bbddMarcaVentas As String = "[" & UserInfo.bbddVentas & "].dbo.Ventas_" & UserInfo.MarcasVentas
            If InStr(1, sqlcubo, "matrix_sm", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_sm", bbddMarcaVentas)
                UserInfo.tableQuery = "matrix_asm"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_sp", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_sp", bbddMarcaVentas)
                UserInfo.tableQuery = "matrix_asp"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_s", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_s", bbddMarcaVentas)
                UserInfo.tableQuery = "matrix_as"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_m", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_m", bbddMarcaVentas)
                UserInfo.tableQuery = "matrix_am"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_p", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_p", bbddMarcaVentas)
                UserInfo.tableQuery = "matrix_ap"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix", bbddMarcaVentas)
                UserInfo.tableQuery = "matrix_a"
                Exit Function
            End If
        End If

        ' When the two period values differ by less than 100, the a-variant tables are used. The
        ' map query always switches matrix_s to matrix_as. The cube query switches only the first
        ' name found, checked from longest to plain matrix.
        If (semi(0) - semi(1)) < 100 Then
            sqlMapas = Replace(sqlMapas, "matrix_s", "matrix_as")
            If InStr(1, sqlcubo, "matrix_sm", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_sm", "matrix_asm")
                UserInfo.tableQuery = "matrix_asm"
            ElseIf InStr(1, sqlcubo, "matrix_sp", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_sp", "matrix_asp")
                UserInfo.tableQuery = "matrix_asp"
            ElseIf InStr(1, sqlcubo, "matrix_s", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_s", "matrix_as")
                UserInfo.tableQuery = "matrix_as"
            ElseIf InStr(1, sqlcubo, "matrix_m", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_m", "matrix_am")
                UserInfo.tableQuery = "matrix_am"
            ElseIf InStr(1, sqlcubo, "matrix_p", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_p", "matrix_ap")
                UserInfo.tableQuery = "matrix_ap"
            ElseIf InStr(1, sqlcubo, "matrix", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
            End If
        End If


        ' Bastidor or company subchannels need the tables without the m or p suffix. Each branch
        ' exits, so the accumulated rollback below is skipped.
        If is_Bastidor() Or UserInfo.defSubcanalesEmpresa Then
            If InStr(1, sqlcubo, "matrix_p", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_p", "matrix")
                UserInfo.tableQuery = "matrix"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_m", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_m", "matrix")
                UserInfo.tableQuery = "matrix"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_sp", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_sp", "matrix_s")
                UserInfo.tableQuery = "matrix_s"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_sm", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_sm", "matrix_s")
                UserInfo.tableQuery = "matrix_s"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_ap", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_ap", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_am", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_am", "matrix_a")
                UserInfo.tableQuery = "matrix_a"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_asp", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_asp", "matrix_as")
                UserInfo.tableQuery = "matrix_as"
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_asm", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_asm", "matrix_as")
                UserInfo.tableQuery = "matrix_as"
                Exit Function
            End If
        End If

        ' Accumulated queries undo the a-variant chosen above and go back to the base table.
        ' Longer names are checked first, so matrix_as does not catch matrix_asm or matrix_asp,
        ' and matrix_a comes last.
        If is_Acumulado(False) Or is_AcumuladoJapones(False) Then
            If InStr(1, sqlcubo, "matrix_asm", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_asm", "matrix_sm")
                UserInfo.tableQuery = "matrix_sm"
            ElseIf InStr(1, sqlcubo, "matrix_asp", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_asp", "matrix_sp")
                UserInfo.tableQuery = "matrix_sp"
            ElseIf InStr(1, sqlcubo, "matrix_ap", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_ap", "matrix_p")
                UserInfo.tableQuery = "matrix_p"
            ElseIf InStr(1, sqlcubo, "matrix_am", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_am", "matrix_m")
                UserInfo.tableQuery = "matrix_m"
            ElseIf InStr(1, sqlcubo, "matrix_as", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_as", "matrix_s")
                UserInfo.tableQuery = "matrix_s"
            ElseIf InStr(1, sqlcubo, "matrix_a", vbBinaryCompare) Then
                sqlcubo = sqlcubo.Replace("matrix_a", "matrix")
                UserInfo.tableQuery = "matrix"
            End If

        End If

    End Function

End Module
