Imports System.Data.Sql
Imports System.Data.SqlClient
Imports NorraNix
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports PELRAVEL_Base
Imports APP_Launcher
Imports DevExpress.Utils

Partial Module Funciones

    ''' <summary>
    ''' Builds a grouped SELECT over Incremento_Calculado that sums MATRAA per province (IDPROV) and
    ''' PRICARID, adding one column for each chosen dimension and one condition for each active
    ''' territory or channel filter. The finished text is returned and is also left in the
    ''' module-level SelectM.
    ''' </summary>
    Private Function ConstruirMSelectB(dimensiones As Object) As String


        Dim FromM, WhereM, WhereMG, GroupM As String
        FromM = ""
        WhereM = ""
        GroupM = ""

        SelectM = ""
        SelectM = "Select IDPROV,sum(MATRAA) as MATRAA,PRICARID"

        FromM = " from dbo.Incremento_Calculado "

        ' Side effect: records the queried table name in UserInfo for other code to read.
        UserInfo.tableQuery = "Incremento_Calculado"


        GroupM = " group by IDPROV,PRICARID"

        ' The channel table is added as a comma join to a subquery filtered by product, with
        ' quotes doubled. Its join conditions are added later to WHERE under the same test.
        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            FromM = FromM & ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & Replace(UserInfo.Product, "'", "''") & "') CAN "
        End If

        WhereM = ""

        ' dimTerritorios holds select fragments and dimGroupTerritorios holds GROUP BY fragments.
        ' They differ where the select formats or aliases a column but grouping needs the raw
        ' expression. Every fragment ends with a comma.
        Dim dimTerritorios As String = ""
        Dim dimGroupTerritorios As String = ""
        Dim dimCanales As String = ""
        Dim usar_Canales As Boolean = False

        ' Labels arrive with their single quotes, e.g. "'Bastidor'", and are compared with the
        ' quotes included.
        For i = 0 To UBound(dimensiones)
            ' Municipio and Cp both need nmuni and cpost. The Contains check adds the pair only
            ' once when both labels are chosen.
            If dimensiones(i) = "'Municipio'" Or dimensiones(i) = "'Cp'" Then
                If Not dimTerritorios.Contains("nmuni,cpost,") Then
                    dimTerritorios = dimTerritorios & "nmuni,cpost,"
                    dimGroupTerritorios = dimGroupTerritorios & "nmuni,cpost,"
                End If
            ElseIf dimensiones(i) = "'Bastidor'" Then
                dimTerritorios = dimTerritorios & "bastidor,"
                dimGroupTerritorios = dimGroupTerritorios & "bastidor,"
            ElseIf dimensiones(i) = "'Renting'" Then
                dimTerritorios = dimTerritorios & "can.renting,"
                dimGroupTerritorios = dimGroupTerritorios & "can.renting,"
            ElseIf dimensiones(i) = "'Canales'" Then
                ' A configured channel expression replaces can.canales. The select aliases it as
                ' canales, while GROUP BY repeats the bare expression.
                If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    dimTerritorios = dimTerritorios & UserInfo.CanalesMarca & " as canales,"
                    dimGroupTerritorios = dimGroupTerritorios & UserInfo.CanalesMarca & ","
                Else
                    dimTerritorios = dimTerritorios & "can.canales,"
                    dimGroupTerritorios = dimGroupTerritorios & "can.canales,"
                End If
                ' Marks that a channel column is already present, so the block after WHERE does
                ' not add a second one.
                usar_Canales = True
            ElseIf dimensiones(i) = "'Dsg SubCanales'" Then
                ' A company-specific definition, if one exists, supplies its own select and group
                ' text, and the flag is set in UserInfo. Those stored fragments are appended as
                ' they are, so they must end with a comma like the built-in ones for the final
                ' trim to work.
                Dim sqlUsrDefSubCan As String = "Select * from administracionOnline.dbo.usrDefSubcanalesEmpresa where empresa='" & Replace(UserInfo.Empresa, "'", "''") & "' and campo='Dsg SubCanales'"
                Dim ds5 As New DataSet
                ds5 = MyReader(sqlUsrDefSubCan, True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
                If ds5.Tables("Table").Rows.Count > 0 Then
                    UserInfo.defSubcanalesEmpresa = True
                    dimTerritorios = dimTerritorios & ds5.Tables("Table").Rows(0).Item("sqlSelect").ToString()
                    dimGroupTerritorios = dimGroupTerritorios & ds5.Tables("Table").Rows(0).Item("sqlGroupBy").ToString()
                Else
                    dimTerritorios = dimTerritorios & "can.desgsubcanal,"
                    dimGroupTerritorios = dimGroupTerritorios & "can.desgsubcanal,"
                End If
                usar_Canales = True
            ElseIf dimensiones(i) = "'SubCanales'" Then
                dimTerritorios = dimTerritorios & "can.subcanal,"
                dimGroupTerritorios = dimGroupTerritorios & "can.subcanal,"
            ElseIf dimensiones(i) = "'Tipo Matricula'" Then
                ' STR turns clsmat into 10-character right-aligned text for display, while
                ' grouping uses the numeric column.
                dimTerritorios = dimTerritorios & "str(clsmat) as clsmat,"
                dimGroupTerritorios = dimGroupTerritorios & "clsmat,"
            ElseIf dimensiones(i) = "'Actividad'" Or dimensiones(i) = "'Catalogado'" Then
                dimTerritorios = dimTerritorios & "pfpj,"
                dimGroupTerritorios = dimGroupTerritorios & "pfpj,"
            ElseIf dimensiones(i) = "'Servicio'" Then
                dimTerritorios = dimTerritorios & "str(servicio) as servicio,"
                dimGroupTerritorios = dimGroupTerritorios & "servicio,"
            ElseIf dimensiones(i) = "'Agrupados Canales'" Then
                ' Plain canales is added only when the channel join is off and no channel column
                ' exists yet. Contains("canales") also matches "can.canales" and "... as canales".
                If Not is_canales_o_subcanales() AndAlso Not dimTerritorios.Contains("canales") Then
                    dimTerritorios = dimTerritorios & "canales,"
                    dimGroupTerritorios = dimGroupTerritorios & "canales,"
                End If
            ElseIf dimensiones(i) = "'Agrp Subcanales'" Then
                dimTerritorios = dimTerritorios & "can.subcanal,"
                dimGroupTerritorios = dimGroupTerritorios & "can.subcanal,"
            End If
        Next
        ' An active municipality, postcode or network filter forces nmuni and cpost into both
        ' lists, even when neither dimension was chosen.
        If VarTerritorio.Var_Municipio <> "" OrElse VarTerritorio.Var_Cp <> "" OrElse (UserInfo.idRed <> "0" AndAlso ContieneDatosRed) Then
            If Not dimTerritorios.Contains("nmuni,cpost,") Then
                dimTerritorios = dimTerritorios & "nmuni,cpost,"
                dimGroupTerritorios = dimGroupTerritorios & "nmuni,cpost,"
            End If
        End If

        ' Drops the trailing comma before appending. For example, "bastidor,can.renting," becomes
        ' ",bastidor,can.renting" after SelectM.
        If dimTerritorios.Length > 0 Then
            dimTerritorios = dimTerritorios.Substring(0, dimTerritorios.Length - 1)
            SelectM = SelectM & "," & dimTerritorios
            dimGroupTerritorios = dimGroupTerritorios.Substring(0, dimGroupTerritorios.Length - 1)
            GroupM = GroupM & "," & dimGroupTerritorios
        End If

        If is_Bastidor() Then
            Dim fec As String = GetDateBastidor()
            ' Reads the date text as dd?mm?yyyy by position (day 0-1, month 3-4, year 6-9) and
            ' rebuilds it as yyyymmdd.
            Dim fecBast = fec.Substring(6, 4) & fec.Substring(3, 2) & fec.Substring(0, 2)
            WhereM = WhereM & " fecha>='" & fecBast & "' and "
        End If
        ' Every condition below ends in "and" (with or without a trailing space), so the trim near
        ' the end can always remove the last four characters.
        WhereM = " where " & WhereM
        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            ' Links the channel subquery to Incremento_Calculado on channel, subchannel and
            ' renting type. This only applies when the subquery was added to FROM above.
            WhereM = WhereM & " CAN.CANALES=INCREMENTO_CALCULADO.CANALES AND CAN.DESGSUBCANAL=INCREMENTO_CALCULADO.SUBCANAL AND "
            WhereM = WhereM & " CAN.RENTING  = Incremento_Calculado.TIPO_DATO  AND"
            ' Whenever the channel table is joined, a canales column is included in both select
            ' and group, unless the loop already added one.
            If Not usar_Canales Then
                Dim exprCanales As String = If(UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0, UserInfo.CanalesMarca, "can.canales")
                SelectM = SelectM & ", " & exprCanales & " as canales"
                GroupM = GroupM & ", " & exprCanales
                usar_Canales = True
            End If
        End If

        ' The province filter is skipped when agrTerritorio groups by nprov. The same rule applies
        ' to nmuni and cpost below.
        If VarTerritorio.Var_Provincia <> "" And agrTerritorio <> "nprov" Then
            WhereM = WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
        End If

        If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
            If VarTerritorio.Var_Provincia <> "" Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                WhereM = WhereM & VarConsultas.WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If

        If VarTerritorio.Var_Municipio <> "" And agrTerritorio <> "nmuni" Then
            WhereM = WhereM & " nmuni in (" & VarTerritorio.Var_Municipio & ") and"
        End If

        If VarTerritorio.Var_Cp <> "" And agrTerritorio <> "cpost" Then
            WhereM = WhereM & " cpost in (" & VarTerritorio.Var_Cp & ") and"
        End If

        ' Refers to the CAN alias, so the filter depends on the channel subquery being in FROM.
        If VarCanales.Var_Canales <> "" Then
            WhereM = WhereM & " can.canales in (" & VarCanales.Var_Canales & ") and"
        End If

        If VarCanales.Var_SubCanales <> "" Then
            WhereM = WhereM & " can.subcanal in (" & VarCanales.Var_SubCanales & ") and"
        End If

        If VarCanales.Var_TipoMatricula <> "" Then
            ' For this product, the registration-type filter is applied to edad_usado instead of
            ' clsmat.
            If UserInfo.Product = "galvaliaVO" Then
                WhereM = WhereM & " edad_usado in (" & VarCanales.Var_TipoMatricula & ") and"
            Else
                WhereM = WhereM & " clsmat in (" & VarCanales.Var_TipoMatricula & ") and"
            End If

        End If

        If VarCanales.Var_Actividad <> "" Then
            WhereM = WhereM & " pfpj in (" & VarCanales.Var_Actividad & ") and"
        End If

        If VarCanales.Var_Servicio <> "" Then
            WhereM = WhereM & " servicio in (" & VarCanales.Var_Servicio & ") and"
        End If

        ' With no conditions, WHERE is dropped entirely. Otherwise the last four characters, the
        ' final " and", are removed.
        If WhereM = " where " Then
            WhereM = ""
        Else
            WhereM = Left(WhereM, Len(WhereM) - 4)
        End If

        SelectM = SelectM & FromM & WhereM & GroupM
        Return SelectM
    End Function

    ''' <summary>
    ''' Finds the latest month with data, stores current-month and same-month-last-year bounds as
    ''' yyyymmdd text, and builds the cube query in sqlcubo. Returns False when a select builder
    ''' fails or an exception is shown. The SQL is only built here, not run.
    ''' </summary>
    Public Function PopulateRecordsetIncremento() As Boolean
        Dim ds As New DataSet, strSQL, FromM, WhereM, WhereMG, GroupM, GroupT, tablaMM, DimAdic, SDimAdic As String
        Try

            ' An aggregate with no GROUP BY returns one row even when no row matches. An empty
            ' source therefore yields NULLs, and converting them throws into the Catch below.
            ds = MyReader("SELECT Max(fecha) AS dia, " _
                    & "Year(Max(fecha)) AS año, " _
                    & "Month(Max(fecha)) AS mes " _
                    & "FROM matrix_asm m " _
                    & "WHERE MMES > 0 ", True, "WEBDS_KEY_PLACEHOLDER", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                ' The round trip through ToShortDateString drops any time part of the latest date.
                Dim maxDate As Date = Convert.ToDateTime(ds.Tables("Table").Rows(0).Item("dia").ToString()).ToShortDateString()
                Dim year = Convert.ToInt32(ds.Tables("Table").Rows(0).Item("año").ToString())
                Dim month = Convert.ToInt32(ds.Tables("Table").Rows(0).Item("mes").ToString())

                ' The month range runs from day 1 to the day before the next month's first day. A
                ' month-2 date in a non-leap year gives the range 01 to 28.
                Dim initDate = New Date(year, month, 1)
                Dim finDate = initDate.AddMonths(1).AddDays(-1)

                strInicioActual = initDate.Year.ToString() & initDate.Month.ToString().PadLeft(2, "0") & initDate.Day.ToString().PadLeft(2, "0")
                strFinActual = finDate.Year.ToString() & finDate.Month.ToString().PadLeft(2, "0") & finDate.Day.ToString().PadLeft(2, "0")
                strDia = maxDate.Year.ToString() & maxDate.Month.ToString().PadLeft(2, "0") & maxDate.Day.ToString().PadLeft(2, "0")

                ' The previous-year range shifts both bounds by one year. AddYears turns a
                ' February 29 into February 28.
                Dim inicioAnterior = initDate.AddYears(-1)
                Dim finAnterior = finDate.AddYears(-1)

                strInicioAnterior = inicioAnterior.Year.ToString() & inicioAnterior.Month.ToString().PadLeft(2, "0") & inicioAnterior.Day.ToString().PadLeft(2, "0")
                strFinAnterior = finAnterior.Year.ToString() & finAnterior.Month.ToString().PadLeft(2, "0") & finAnterior.Day.ToString().PadLeft(2, "0")

                varGrupoMarca = 0

                ' Set early so the Exit Function paths below can overwrite it with False.
                PopulateRecordsetIncremento = True

                Dim strDim As String = ""

                ' Joins the vertical, horizontal and filter dimension lists and splits them. For
                ' example, "'Marca'", "" and "'Provincia'" give "'Marca','Provincia'" and two
                ' items. With all three lists empty, Split returns one empty item.
                Dim dimensiones As Object
                If VarCubo.VarCuboV <> "" Then
                    strDim = strDim & VarCubo.VarCuboV & ","
                End If
                If VarCubo.VarCuboH <> "" Then
                    strDim = strDim & VarCubo.VarCuboH & ","
                End If
                If VarCubo.VarCuboF <> "" Then
                    strDim = strDim & VarCubo.VarCuboF & ","
                End If
                If strDim <> "" Then
                    strDim = Left(strDim, Len(strDim) - 1)
                End If
                dimensiones = Split(strDim, ",")
                Dim SelectA As String = ""
                ' SelectA and SelectB are filled by reference. Either builder failing aborts the
                ' whole report with False.
                If Not ConstruirSelectA(dimensiones, SelectA) Then
                    PopulateRecordsetIncremento = False
                    Exit Function
                End If
                strSQL = SelectT & " " & SelectA
                Dim SelectB As String = ""
                If Not ConstruirSelectB(dimensiones, SelectB) Then
                    PopulateRecordsetIncremento = False
                    Exit Function
                End If

                strSQL = SelectT & " " & SelectB
                Dim SelectConstruido As String

                SelectConstruido = "SELECT sum(mmes) as mmes,sum(mmesa) as mmesa,sum(matraa) as matraa,"
                ' Growth ratio minus one, with 1.0 forcing decimal division: mmes 120 and matraa
                ' 100 give 0.2. A zero matraa gives 0.
                SelectConstruido &= "case sum(matraa) WHEN 0 THEN 0 else (sum(mmes)*1.0/sum(matraa))-1 end as Incrto,"
                ' The factor 1+((q-1)*100)/100 reduces to q = SUM(mmes)/SUM(matraa), so the
                ' projection is mmesa*q when that reaches mmes, and mmes*@pond otherwise or when
                ' matraa is 0. @pond must be declared in the batch that runs sqlcubo.
                SelectConstruido &= "CASE WHEN SUM(matraa)=0 THEN SUM(mmes)*@pond Else CASE WHEN SUM(mmesa)*(1+((((SUM(mmes)/ SUM(matraa))-1)*100)/100))>=SUM(mmes) THEN SUM(mmesa)*(1+((((SUM(mmes)/ SUM(matraa))-1)*100)/100)) ELSE SUM(mmes)*@pond End" & vbTab & "END as PROY"

                ' The outer query reads from the derived table g, where alias m does not exist, so
                ' every "m." is removed, e.g. "m.nmuni" becomes "nmuni". This edits the shared
                ' module fields in place.
                If selectDim.Length > 0 Then
                    selectDim = selectDim.Replace("m.", "")
                End If
                If selectDim.Length > 0 Then
                    If selectDim.LastIndexOf(",") = selectDim.Length - 1 Then
                        selectDim = selectDim.Substring(0, selectDim.Length - 1)
                    End If
                    SelectConstruido = SelectConstruido & "," & selectDim
                End If

                If agrTerritorio <> "" Then
                    SelectConstruido &= ",agtr"
                End If

                ' Opens the derived table. groupBy closes it as g before its GROUP BY.
                SelectConstruido &= " from ( "

                Dim groupBy As String = ") g group by "

                If groupDim.Length > 0 Then
                    groupDim = groupDim.Replace("m.", "")
                End If
                If groupDim.Length > 0 Then
                    If groupDim.LastIndexOf(",") = groupDim.Length - 1 Then
                        groupDim = groupDim.Substring(0, groupDim.Length - 1)
                    End If
                    groupBy = groupBy & groupDim
                End If

                If agrTerritorio <> "" Then
                    groupBy &= ",agtr"
                End If

                ' The derived table is the UNION ALL of SelectA and SelectB, so both must return
                ' compatible column lists in the same order.
                sqlcubo = SelectT & SelectConstruido & SelectA & " union all " & SelectB

                ' With a channel filter, the derived table is closed here with a WHERE clause. ")
                ' g" is then removed from groupBy so the table is not closed twice. The subchannel
                ' filter applies only alongside a channel filter.
                If VarCanales.Var_Canales <> "" Then
                    sqlcubo = sqlcubo & ") g where canales in (" & VarCanales.Var_Canales & ") "
                    If VarCanales.Var_SubCanales <> "" Then
                        sqlcubo = sqlcubo & " and desgsubcanal in (" & VarCanales.Var_SubCanales2 & ") "
                    End If
                    sqlcubo = sqlcubo & groupBy.Replace(") g", "")
                Else
                    sqlcubo = sqlcubo & groupBy
                End If

                ' The query is prefixed with a copy of datos into the temp table #datosD, followed
                ' by UserInfo.strUpdateModelos.
                sqlcubo = "select * into #datosD from datos " & UserInfo.strUpdateModelos & sqlcubo
            End If
        Catch ex As Exception
            ' Any error, including the NULL date conversion above, shows the message and returns
            ' False.
            XtraMessageBox.Show("Error Generando Informe: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds the SELECT, WHERE and GROUP BY text for sales by territory into the three ByRef
    ''' arguments, joining datos, the segmentation table and m, and adding one condition per active
    ''' product filter. Always returns True.
    ''' </summary>
    Private Function ConstruirGVentas(ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String) As Boolean
        SelectG = "Select region_territ,zona_territ,conc_territ, "
        ' Splits conc_territ at '|': "12|Name" gives cod_territ "12" and nombre_territ "Name".
        ' Each value must contain '|', because otherwise CHARINDEX returns 0, LEFT gets length -1,
        ' and SQL Server rejects it.
        SelectG = SelectG & "left(conc_territ,CHARINDEX('|',conc_territ,0)-1) as cod_territ,right(conc_territ,len(conc_territ) - CHARINDEX('|',conc_territ,0)) as nombre_territ, "

        ' A custom product fragment replaces marca + ' ' + modelo and must end with a comma, since
        ' "fuel" follows it directly. The GroupBy fragment at 320 follows the same rule.
        If UserInfo.strModelosVentasSelect <> "" Then
            SelectG = SelectG & UserInfo.strModelosVentasSelect
        Else
            SelectG = SelectG & "marca + ' ' + modelo as producto,"
        End If

        SelectG = SelectG & "fuel,region_venta,zona_venta,conc_venta,prov_venta,nmuni_venta,cp_venta,"
        SelectG = SelectG & "left(conc_venta,CHARINDEX('|',conc_venta,0)-1) as cod_venta,right(conc_venta,len(conc_venta) - CHARINDEX('|',conc_venta,0)) as nombre_venta, "
        SelectG = SelectG & "case propio when 'Si' then 'Dentro' else 'Fuera' end as propio,fecha_venta,canales, sum(mmes) as mmes, sum(mmesa) as mmesa "

        WhereG = ""
        ' GROUP BY repeats each computed select expression because SQL Server cannot group by a
        ' select alias.
        GroupG = " group by region_territ,zona_territ,conc_territ, "
        GroupG = GroupG & "left(conc_territ,CHARINDEX('|',conc_territ,0)-1),right(conc_territ,len(conc_territ) - CHARINDEX('|',conc_territ,0)),"

        If UserInfo.strModelosVentasGroupBy <> "" Then
            GroupG = GroupG & UserInfo.strModelosVentasGroupBy
        Else
            GroupG = GroupG & "marca + ' ' + modelo,"
        End If

        GroupG = GroupG & "fuel,region_venta,zona_venta,conc_venta,prov_venta,nmuni_venta,cp_venta,"
        GroupG = GroupG & "left(conc_venta,CHARINDEX('|',conc_venta,0)-1),right(conc_venta,len(conc_venta) - CHARINDEX('|',conc_venta,0)),case propio when 'Si' then 'Dentro' else 'Fuera' end,fecha_venta,canales "

        ' WhereG was just cleared, so this starts the clause with the joins and the segmentation
        ' id.
        WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG
        ' Territory table t is joined by province, and also by municipality and postcode when
        ' network data or municipality detail is needed. Every branch ends with "and" so filters
        ' can follow.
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

        If VarProducto.Var_Licencias <> "" Then
            WhereG = WhereG & " bodytype in(" & VarProducto.Var_Licencias & ") and "
        End If

        ' A product filter is skipped when agrProducto groups by that same column.
        If VarProducto.Var_Mercado <> "" And agrProducto <> "mercado" Then
            WhereG = WhereG & " mercado in (" & VarProducto.Var_Mercado & ") and "
        End If

        If VarProducto.Var_SEG_CC <> "" Then
            ' Var_SEG_CC holds a complete condition, not a value list.
            WhereG = WhereG & VarProducto.Var_SEG_CC & " and "
        End If

        If VarProducto.Var_Seg <> "" And agrProducto <> "seg" Then
            WhereG = WhereG & " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        End If

        If VarProducto.Var_SubSeg <> "" And agrProducto <> "subseg" Then
            WhereG = WhereG & " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        End If

        If VarProducto.Var_Marca <> "" And agrProducto <> "marca" Then
            WhereG = WhereG & " marca in (" & VarProducto.Var_Marca & ") and"
        End If

        If VarProducto.Var_Modelo <> "" And agrProducto <> "modelo" Then
            WhereG = WhereG & " modelo in (" & VarProducto.Var_Modelo & ") and"
        End If

        If VarProducto.Var_ModelYear <> "" Then
            WhereG = WhereG & " modelyear in (" & VarProducto.Var_ModelYear & ") and"
        End If
        If VarProducto.Var_SerieAnio <> "" Then
            WhereG = WhereG & " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        End If
        If VarProducto.Var_SerieMes <> "" Then
            WhereG = WhereG & " seriemes in (" & VarProducto.Var_SerieMes & ") and"
        End If
        If VarProducto.Var_BodyType <> "" Then
            WhereG = WhereG & " bodytype in (" & VarProducto.Var_BodyType & ") and"
        End If

        If VarProducto.Var_NPtas <> "" Then
            WhereG = WhereG & " nptas in (" & VarProducto.Var_NPtas & ") and"
        End If
        If VarProducto.Var_Traccion <> "" Then
            WhereG = WhereG & " traccion in (" & VarProducto.Var_Traccion & ") and"
        End If

        If VarProducto.Var_Fuel <> "" Then
            WhereG = WhereG & " fuel in (" & VarProducto.Var_Fuel & ") and"
        End If

        If VarProducto.Var_CC <> "" Then
            WhereG = WhereG & " CC in (" & VarProducto.Var_CC & ") and"
        End If
        If VarProducto.Var_NumCil <> "" Then
            WhereG = WhereG & " numcil in (" & VarProducto.Var_NumCil & ") and"
        End If

        If VarProducto.Var_CV <> "" Then
            WhereG = WhereG & " CV in (" & VarProducto.Var_CV & ") and"
        End If

        If VarProducto.Var_Cambio <> "" Then
            WhereG = WhereG & " cambio in (" & VarProducto.Var_Cambio & ") and"
        End If

        If VarProducto.Var_Peso <> "" Then
            WhereG = WhereG & " peso in (" & VarProducto.Var_Peso & ") and"
        End If

        If VarProducto.Var_Precio <> "" Then
            WhereG = WhereG & " precio in (" & VarProducto.Var_Precio & ") and"
        End If

        If VarProducto.Var_Promocion <> "" Then
            WhereG = WhereG & " promocion in (" & VarProducto.Var_Promocion & ") and"
        End If

        If VarProducto.Var_Emisiones <> "" Then
            WhereG = WhereG & " emisiones in (" & VarProducto.Var_Emisiones & ") and"
        End If

        If VarProducto.Var_Version <> "" And agrProducto <> "version" Then
            WhereG = WhereG & " version in (" & VarProducto.Var_Version & ") and"
        End If

        ' Removes the trailing connector. At least one "and" is always present from the branch at
        ' 330, so the trim never cuts into the joins.
        WhereG = Left(WhereG, Len(WhereG) - 4)

        ' The agtr column goes to the end of both the select and group lists.
        If agrTerritorio <> "" Then
            SelectG = SelectG & ",agtr"

            Dim campo As String
            Select Case agrTerritorio
                Case "nmuni", "cpost"
                    campo = "m." & agrTerritorio
                Case Else
                    campo = agrTerritorio
            End Select

            GroupG = GroupG & ",agtr "
        End If

        ConstruirGVentas = True
    End Function

End Module
