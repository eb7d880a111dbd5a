Imports NorraNix

Partial Public Module GenerarCubos




    ''' <summary>
    ''' Fills SelectG, WhereG and GroupG, plus the population pair SelectGPob and GroupGPob, with
    ''' the generic part of the cube query. It also sets several module values used later:
    ''' medidaMapa, the date copies, Str_Acum and SelectG_Acum. It returns False only when
    ''' ContruirSelectGFromDimensiones fails; otherwise every path reaches the final Return True.
    ''' </summary>
    Private Function ConstruirG(MatrizDim As Object, ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String, ByRef SelectGPob As String, ByRef GroupGPob As String) As Boolean

        SelectG = ""
        WhereG = ""
        ' GroupG keeps a trailing space here so that the later cut of one character gives "group
        ' by" when no grouping column was added, which is what the agtr test further down expects.
        GroupG = "group by "
        ' A False result here stops the build before any measure or filter is written.
        If ContruirSelectGFromDimensiones(MatrizDim) = False Then Return False

        Dim SelectMed As String = ""
        Dim ModeCalc As String = ""

        ' ModeCalc stays empty unless one of these six measures is selected, and each weighted
        ' measure below is built from that column name.
        If is_Matricul() = True Or is_Matr_aa() = True Or is_VO() = True Or is_VO_aa() = True Or is_Ventas() = True Or is_Ventas_aa() = True Then
            ModeCalc = "mmes"
        End If

        ' Each average measure is stored as a sum of the attribute times the unit count, for the
        ' caller to divide later; the text str%TERRstr is kept as written and is not replaced in
        ' this function.
        If is_CilindradaMed() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(cc*m." & ModeCalc & "str%TERRstr)) as cc,"
        If is_PotenciaMed() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(cv*m." & ModeCalc & "str%TERRstr)) as cvx,"
        If is_PesoMed() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(peso*m." & ModeCalc & "str%TERRstr)) as peso,"
        If is_BatallaMed() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(batalla*m." & ModeCalc & "str%TERRstr)) as batalla,"
        If is_PMAMed() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(pma*m." & ModeCalc & "str%TERRstr)) as pma,"
        If is_PrecioMed() = True Or is_ValorEurosMed() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(prx*" & ModeCalc & "str%TERRstr)) as facturax,"
        If is_PromocionMed() = True Or is_InvPromocMed() = True Or is_PrecioAjustado() = True Or is_ValorAjustado() = True Then SelectMed = SelectMed + "sum(pmx*" & ModeCalc & "str%TERRstr) as invprmc,"
        If is_EmisionesMed() = True Then SelectMed = SelectMed + "CONVERT(float,sum(emisiones*m." & ModeCalc & "str%TERRstr)) as emi,CONVERT(float,sum(Co2x*m." & ModeCalc & "str%TERRstr)) as TotalCo2,"
        If is_EficienciaMed() = True Then SelectMed = SelectMed + "CONVERT(float,sum(Efix*" & ModeCalc & "str%TERRstr)) as TotalEfi,"
        If is_PrecioVODeclarado() = True Or is_ValorDeclarado() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(prvodecldo*" & ModeCalc & "str%TERRstr)) as prvodecldox,"
        If is_Km() = True Then SelectMed = SelectMed + "CONVERT(BIGINT,sum(kmVOx*" & ModeCalc & "str%TERRstr)) as kmx,"
        ' The CO2 sum is divided by 26.5 when fuel is 'Diesel' and by 23.7 otherwise.
        If is_ConsumoMed() = True Or is_GastoMedioMed() = True Then SelectMed = SelectMed + "TotalConsumo = case when fuel='Diesel' then CONVERT(float,sum(Co2x*m." & ModeCalc & "str%TERRstr)/26.5) else CONVERT(float,sum(Co2x*m." & ModeCalc & "str%TERRstr)/23.7) end,"
        ' Average spend also needs fuel and a monthly date, so these columns are added here when
        ' no fuel axis or time dimension already supplies them; GroupG is extended to match
        ' further down.
        If is_GastoMedioMed() = True Then

            If is_Fuel() = False Then
                SelectMed = SelectMed + "fuel,"
            End If
            If is_AñoMes() = False And is_Mes() = False And is_Año() = False Then
                SelectMed = SelectMed + "str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
            End If
        End If

        ' The weighted measures go first, ahead of whatever SelectG already holds.
        SelectG = "Select " & SelectMed & SelectG

        ' Replace removes every "Select " in the text so that mmes can become the first column,
        ' after which the keyword is written back.
        If is_Matricul() = True Or is_VO() = True Or is_Ventas() = True Then
            SelectG = Replace(SelectG, "Select ", "")
            If is_Geografia() = True OrElse hayFiltroGeografia() Then
                ' With a network id other than "0" and network data present, units are multiplied
                ' by split; otherwise the plain sum is used.
                If (UserInfo.idRed <> "0") AndAlso ContieneDatosRed() Then
                    SelectG = "Select CONVERT(FLOAT,sum(mmes*split)) as mmes," & SelectG
                Else
                    SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
                End If
            Else
                SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
            End If
            ' The population query has no unit column, so it gets a null mmes in the same
            ' position.
            SelectGPob = "Select null as mmes," & SelectGPob
        End If

        ' For map display the measure name depends only on the product; the sample count is added
        ' just before this when requested.
        If is_Muestras() = True Then SelectG = SelectG + "CONVERT(float,sum(muestras)) as muestras,"

        If UserInfo.Product = "galvaliaVO" Then
            medidaMapa = "Transferencias"
        Else
            medidaMapa = "Matriculaciones"
        End If

        ' The prior-year measure mmesa follows the same split rule as mmes.
        If is_Matr_aa() = True Or is_VO_aa() = True Or is_Ventas_aa() = True Then
            If is_Geografia() = True OrElse hayFiltroGeografia() Then
                If (UserInfo.idRed <> "0") AndAlso ContieneDatosRed() Then
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa*split)) as mmesa,"
                Else
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
                End If
            Else
                SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
            End If
        End If

        Dim segPob As String
        Dim segsPob() As String
        ' Each Pob label in VarCuboM adds the same alias to both lists, as NULL in the main select
        ' and as a sum in the population select. Labels are compared with their quotes included.
        If is_CuboPoblacion() = True Then
            segsPob = Split(VarCubo.VarCuboM, ",")
            For Each segPob In segsPob
                Select Case segPob
                    Case "'Pob'"
                        SelectG = SelectG + "NULL as Pob,"
                        SelectGPob = SelectGPob + "CONVERT(FLOAT,sum(Pob)) as Pob,"
                    Case "'Pob.1'"
                        SelectG = SelectG + "NULL as Pob1,"
                        SelectGPob = SelectGPob + "CONVERT(FLOAT,sum(Pob1)) as Pob1,"
                    Case "'Pob.2'"
                        SelectG = SelectG + "NULL as Pob2,"
                        SelectGPob = SelectGPob + "CONVERT(FLOAT,sum(Pob2)) as Pob2,"
                    Case "'Pob.3'"
                        SelectG = SelectG + "NULL as Pob3,"
                        SelectGPob = SelectGPob + "CONVERT(FLOAT,sum(Pob3)) as Pob3,"
                    Case "'Pob.4'"
                        SelectG = SelectG + "NULL as Pob4,"
                        SelectGPob = SelectGPob + "CONVERT(FLOAT,sum(Pob4)) as Pob4,"
                    Case "'Pob.5'"
                        SelectG = SelectG + "NULL as Pob5,"
                        SelectGPob = SelectGPob + "CONVERT(FLOAT,sum(Pob5)) as Pob5,"
                End Select
            Next
        End If
        'Parte que forma el Where
        If WhereG.Length > 0 Then
            ' Fixed joins tie datos, SEG_ID_SEGMENTACIONES and the M derived table on PRICARID and
            ' restrict to the user's segmentation, with any text already in WhereG following them.
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG
        Else
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID "
        End If


        If is_Servicio() = True Then
            WhereG = WhereG + "AND convert(tinyint, SERV.ID) = m.servicio "
        End If
        If is_TipoMatricula() = True Then
            WhereG = WhereG + "AND CLSMAT.ID=m.clsmat "
        End If

        If is_Actividad() = True Then
            WhereG = WhereG + "AND ACTIV.ID=m.pfpj "
        End If

        ' Fuel is grouped when it is not on an axis, matching the fuel column added to SelectMed.
        ' Year and month are grouped when average spend has no time dimension, matching the
        ' strAnio, strMes and fecha columns added earlier.
        If is_GastoMedioMed() = True Or is_ConsumoMed() = True Then
            If is_Fuel() = False Then
                GroupG = GroupG + "fuel,"
            End If
            If is_GastoMedioMed() = True And is_AñoMes() = False And is_Mes() = False And is_Año() = False Then
                GroupG = GroupG + "YEAR(fecha),MONTH(fecha),"
            End If
        End If
        ' The territory table t is joined on province only, unless network data or
        ' municipality/postcode need all three keys. Every branch ends with "and ", and the filter
        ' block below relies on that.
        If is_Geografia() = True OrElse hayFiltroGeografia() Then
            If UserInfo.redes = True AndAlso (UserInfo.idRed <> "0") AndAlso ContieneDatosRed() Then 'Añadido para que muestre red en los datos de negocio
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            Else
                If incluirMuniCp() Then
                    WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                Else
                    WhereG = WhereG & " and t.idprov=m.idprov and "

                End If

            End If
        Else
            WhereG = WhereG & " and "
        End If

        ' Both flags start at zero on each call so that the date columns below are added at most
        ' once.
        tempAñoMes = 0
        tempAñoMesAcumulado = 0

        FechaDesde.strString = VarConsultas.FechaDesde
        FechaHasta.strString = VarConsultas.FechaHasta

        selAñoDesde = VarConsultas.SelAñoDesde
        selAñoHasta = VarConsultas.SelAñoHasta
        selMesDesde = VarConsultas.SelMesDesde
        selMesHasta = VarConsultas.SelMesHasta

        ' The accumulated label runs from Jan, or from Apr for Japanese accumulation, to the final
        ' month; for example, selMesHasta "03" gives "Jan-Mar". A value that is not a two-digit
        ' month leaves "Jan-".
        Str_Acum = "Jan-"
        If is_AcumuladoJapones(False) = True Then Str_Acum = "Apr-"

        Select Case selMesHasta
            Case "01" : Str_Acum = Str_Acum & "Jan"
            Case "02" : Str_Acum = Str_Acum & "Feb"
            Case "03" : Str_Acum = Str_Acum & "Mar"
            Case "04" : Str_Acum = Str_Acum & "Apr"
            Case "05" : Str_Acum = Str_Acum & "May"
            Case "06" : Str_Acum = Str_Acum & "Jun"
            Case "07" : Str_Acum = Str_Acum & "Jul"
            Case "08" : Str_Acum = Str_Acum & "Aug"
            Case "09" : Str_Acum = Str_Acum & "Sep"
            Case "10" : Str_Acum = Str_Acum & "Oct"
            Case "11" : Str_Acum = Str_Acum & "Nov"
            Case "12" : Str_Acum = Str_Acum & "Dec"

        End Select

        Dim i As Integer
        ' The dimensions are walked in order; time dimensions add date columns to both SelectG and
        ' GroupG.
        For i = 0 To UBound(MatrizDim)
            Select Case MatrizDim(i)
                Case "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"
                    ' The day, week and quarter dimensions share a single fecha column, which
                    ' tempAñoMesAcumulado keeps from being added twice. It is also skipped when
                    ' average spend has already added its own fecha.
                    If tempAñoMesAcumulado = 0 Then
                        If Not (is_GastoMedioMed() = True And is_AñoMes() = False And is_Mes() = False And is_Año() = False) Then
                            SelectG = SelectG + "fecha,"
                            GroupG = GroupG + "fecha,"
                        End If
                        tempAñoMesAcumulado = 1
                    End If
                ' SelectG_Acum is a copy of the select with a fixed period label (Str_Acum plus
                ' selAñoHasta). SelectG itself gets strMes from style 105 (dd-mm-yyyy) characters
                ' 4 and 5 plus the first three letters of the month name, giving for example "03
                ' Mar".
                Case "'Acumulado'", "'Acum. japonés'"
                    Dim selectAcum As String = "cast('" & Str_Acum & "' as char) as strMes,cast('" & selAñoHasta & "' as char) as strAnio,"
                    Dim selectA As String = "(SUBSTRING(CONVERT(VARCHAR(10), fecha, 105), 4,2)+' '+left(DATENAME(MM, fecha),3))  as strMes,  cast(year(fecha) as char) as strAnio,"
                    If is_GastoMedioMed() = True And is_AñoMes() = False And is_Mes() = False And is_Año() = False Then
                        ' When average spend already wrote numeric strAnio and strMes, those are
                        ' swapped in place rather than appended, so the aliases are not
                        ' duplicated.
                        SelectG_Acum = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", selectAcum)
                        SelectG = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", selectA)
                    Else
                        SelectG_Acum = SelectG & selectAcum
                        SelectG = SelectG & selectA
                    End If
                    GroupG = GroupG + "fecha,"
                    If tempAñoMes = 0 And tempAñoMesAcumulado = 0 Then
                        tempAñoMes = 1
                        tempAñoMesAcumulado = 1
                    End If

                Case "'Año'", "'Mes'", "'Año + Mes'"
                    Select Case MatrizDim(i)
                        ' Both 'Año' and 'Mes' group by year and month. Whichever comes first adds
                        ' the month-start fecha column: year and padded month are joined with '01'
                        ' into yyyymmdd, then five hours are added.
                        Case "'Año'"
                            SelectG = SelectG & "str(year(fecha)) as strAnio,"
                            GroupG = GroupG + "year(fecha),month(fecha),"
                            If tempAñoMes = 0 Then
                                SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                tempAñoMes = 1
                            End If
                        Case "'Mes'"
                            SelectG = SelectG & "str(month(fecha)) as strMes,"
                            GroupG = GroupG + "year(fecha),month(fecha),"
                            If tempAñoMes = 0 Then
                                SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                tempAñoMes = 1
                            End If
                        Case "'Año + Mes'"
                            SelectG = SelectG & "str(year(fecha)) as strAnio,"
                            GroupG = GroupG + "year(fecha),"
                            SelectG = SelectG & "str(month(fecha)) as strMes,"
                            GroupG = GroupG + "month(fecha),"
                            ' 'Año + Mes' always writes its own fecha column, even when tempAñoMes
                            ' is already 1.
                            SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                            If tempAñoMes = 0 Then
                                tempAñoMes = 1
                            End If
                    End Select
                Case "'Año / Mes'"
                    SelectG = SelectG & "AnioMes,"
                    GroupG = GroupG + "AnioMes,"
                Case "'01 / Mes / Año'"
                    SelectG = SelectG & "convert(date,AnioMes01 ) as AnioMes01,"
                    GroupG = GroupG + "convert(date,AnioMes01 ),"
            End Select
        Next
        ' Each column fragment ends with a comma, so the last one is dropped here.
        If SelectG <> "" Then
            SelectG = Left(SelectG, Len(SelectG) - 1)
        End If
        ' SelectG_Acum is only filled when an accumulated dimension was seen in this loop.
        If Not SelectG_Acum Is Nothing Then
            If SelectG_Acum <> "" Then
                SelectG_Acum = Left(SelectG_Acum, Len(SelectG_Acum) - 1)
            End If
        End If


        ' Drops the final comma, or only the trailing space when nothing was grouped.
        GroupG = Left(GroupG, Len(GroupG) - 1)

        'Filtros Where

        If VarProducto.Var_Licencias <> "" Then
            ' Each filter value list is inserted as written between the parentheses, and each
            ' condition ends in "and". Var_Licencias and Var_BodyType both filter bodytype and
            ' apply together.
            WhereG = WhereG & " bodytype in(" & VarProducto.Var_Licencias & ") and "
        End If
        If UserInfo.UsarCanalesMarca = True And UserInfo.CanalesMarca <> "" Then
            If VarCanales.Var_Canales <> "" Then
                WhereG = WhereG & " canales in (" & VarCanales.Var_Canales & ") and"

            End If
        End If


        ' Product filters are skipped when agrProducto names the same field, because that field is
        ' grouped into a CASE with a '{RESTO}' bucket instead.
        If VarProducto.Var_Mercado <> "" AndAlso agrProducto <> "mercado" Then
            WhereG = WhereG & " mercado in (" & VarProducto.Var_Mercado & ") and "
        End If

        If VarProducto.Var_SEG_CC <> "" Then
            ' Var_SEG_CC is appended as a complete condition, not as a value list.
            WhereG = WhereG & VarProducto.Var_SEG_CC & " and "
        End If
        If VarProducto.Var_Seg <> "" AndAlso agrProducto <> "seg" Then
            WhereG = WhereG & " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        End If

        If VarProducto.Var_SubSeg <> "" AndAlso agrProducto <> "subseg" Then
            WhereG = WhereG & " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        End If

        If VarProducto.Var_Marca <> "" AndAlso agrProducto <> "marca" Then
            WhereG = WhereG & " marca in (" & VarProducto.Var_Marca & ") and"

        End If
        If VarProducto.Var_Modelo <> "" AndAlso agrProducto <> "modelo" Then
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
        If VarProducto.Var_Batalla <> "" Then
            WhereG = WhereG & " batalla in (" & VarProducto.Var_Batalla & ") and"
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
        If VarProducto.Var_PMA <> "" Then
            WhereG = WhereG & " pma in (" & VarProducto.Var_PMA & ") and"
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
        If VarProducto.Var_Acabados <> "" Then
            WhereG = WhereG & " acabado in (" & VarProducto.Var_Acabados & ") and"
        End If
        If VarProducto.Var_Version <> "" AndAlso agrProducto <> "version" Then
            WhereG = WhereG & " version in (" & VarProducto.Var_Version & ") and"
        End If
        ' Removing four characters drops the last "and" in either spacing, because WhereG always
        ' ends with one at this point. For example, "... t.idprov=m.idprov and " loses "and ".
        WhereG = Left(WhereG, Len(WhereG) - 4)

        ' The grouped territory column agtr is appended after the last column. The Trim tests
        ' catch the case where nothing else was selected or grouped, so no leading comma is
        ' written.
        If agrTerritorio <> "" Then
            If SelectG.Trim = "Select" Then
                SelectG = SelectG & " agtr"

            Else
                SelectG = SelectG & ",agtr"
            End If
            If GroupG.Trim = "group by" Then
                GroupG = GroupG & " agtr "

            Else
                GroupG = GroupG & ",agtr "

            End If
        End If

        Return True
    End Function

End Module
