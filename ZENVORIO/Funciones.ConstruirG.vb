Imports System.Data.SqlClient
Imports NorraNix.FuncionesGlobales
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet.Model.DocumentModel
Imports System.Text
Imports NorraNix
Imports ZENVORIO.Declaraciones
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports DevExpress.Utils


Partial Module Funciones

    ''' <summary>
    ''' Results come back through the ByRef arguments, which hide the module fields of the same
    ''' names. SelectG_Acum, Str_Acum and the tempAñoMes flags stay in module fields. Returns False
    ''' only when the dimension step fails.
    ''' </summary>
    Private Function ConstruirG(ByVal MatrizDim As Array, ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String,
                ByRef SelectGPob As String, ByRef GroupGPob As String) As Boolean
        ' SelectG and WhereG restart empty on every call. GroupG starts as "group by " so that the
        ' trim near the end removes either the last comma or, if nothing was grouped, the trailing
        ' space, leaving "group by". SelectGPob and GroupGPob are not reset, so they build on
        ' whatever the caller passes in.
        SelectG = "" : WhereG = "" : GroupG = "group by "

        ' A False from the dimension step ends the build before any measure, join or filter text
        ' is produced, and the caller gets False back.
        If Not ContruirSelectGFromDimensiones(MatrizDim) Then Return False

        Dim t_MedidaFecha As String = ""
        Dim sqlSumasMedidas As New Text.StringBuilder
        ' For these six flags the measure columns are multiplied by the mmes-prefixed column.
        ' Example: with is_Matricul and is_CilindradaMed, the text added is
        ' "CONVERT(BIGINT,sum(cc*m.mmesstr%TERRstr)) as cc,".
        If is_Matricul() Or is_Matr_aa() Or is_VO() Or is_VO_aa() Or is_Ventas() Or is_Ventas_aa() Then
            t_MedidaFecha = "mmes"
        End If

        ' The str%TERRstr token stays in the text as is; this function never replaces it. When
        ' none of the six measure flags is set, t_MedidaFecha is empty and the column reads
        ' m.str%TERRstr.
        If is_CilindradaMed() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(cc*m." & t_MedidaFecha & "str%TERRstr)) as cc,")
        ' Each optional measure column ends with a comma, so columns can be appended in any
        ' combination; the surplus comma is removed once the date loop finishes.
        If is_PotenciaMed() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(cv*m." & t_MedidaFecha & "str%TERRstr)) as cvx,")
        If is_PesoMed() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(peso*m." & t_MedidaFecha & "str%TERRstr)) as peso,")
        If is_BatallaMed() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(batalla*m." & t_MedidaFecha & "str%TERRstr)) as batalla,")
        If is_PMAMed() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(pma*m." & t_MedidaFecha & "str%TERRstr)) as pma,")

        ' One facturax column serves both the price and the euro-value measures, so selecting both
        ' still yields a single column.
        If is_PrecioMed() Or is_ValorEurosMed() Then
            sqlSumasMedidas.Append("CONVERT(BIGINT,sum(prx*" + t_MedidaFecha + "str%TERRstr)) as facturax,")
        End If

        ' Four different measures share the single invprmc sum, built once when any of them is
        ' active.
        If is_PromocionMed() Or is_InvPromocMed() Or is_PrecioAjustado() Or is_ValorAjustado() Then
            sqlSumasMedidas.Append("sum(pmx*" + t_MedidaFecha + "str%TERRstr) as invprmc,")
        End If


        If is_EmisionesMed() Then
            sqlSumasMedidas.Append("CONVERT(float,sum(emisiones*m." & t_MedidaFecha & "str%TERRstr)) as emi," & "CONVERT(float,sum(Co2x*m." & t_MedidaFecha & "str%TERRstr)) as TotalCo2,")
        End If

        If is_EficienciaMed() Then
            sqlSumasMedidas.Append("CONVERT(float,sum(Efix*" + t_MedidaFecha + "str%TERRstr)) as TotalEfi,")
        End If

        If is_PrecioVODeclarado() Or is_ValorDeclarado() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(prvodecldo*" + t_MedidaFecha + "str%TERRstr)) as prvodecldox,")
        If is_Km() Then sqlSumasMedidas.Append("CONVERT(BIGINT,sum(kmVOx*" + t_MedidaFecha + "str%TERRstr)) as kmx,")

        ' TotalConsumo divides the CO2 sum by 26.5 when fuel is 'Diesel' and by 23.7 otherwise.
        ' Because fuel is used outside an aggregate here, fuel must also be grouped; the block
        ' further down adds it to GroupG when is_Fuel is false.
        If is_ConsumoMed() Or is_GastoMedioMed() Then sqlSumasMedidas.Append("TotalConsumo = case when fuel='Diesel' then CONVERT(float,sum(Co2x*m." & t_MedidaFecha & "str%TERRstr)/26.5) else CONVERT(float,sum(Co2x*m." & t_MedidaFecha & "str%TERRstr)/23.7) end,")

        ' When no year or month dimension is chosen, the average-spend measure still needs
        ' per-month rows. It adds fuel plus year, month and a first-of-month fecha column, and the
        ' matching GROUP BY terms are added further down.
        If is_GastoMedioMed() Then
            If Not is_Fuel() Then sqlSumasMedidas.Append("fuel,")
            If Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                ' The strAnio/strMes text here must stay character for character the same, because
                ' the accumulated case later finds it with Replace and swaps it for its own
                ' columns.
                sqlSumasMedidas.Append("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,")
            End If
        End If

        ' Example: with only cc selected and nothing else in SelectG, the result is "Select
        ' CONVERT(BIGINT,sum(cc*m.mmesstr%TERRstr)) as cc,".
        SelectG = "Select " & sqlSumasMedidas.ToString & SelectG

        If is_Matricul() Or is_VO() Or is_Ventas() Then
            ' The prefix is stripped so that mmes becomes the first column. Rows are weighted by
            ' split only when a network is chosen and it has data.
            SelectG = Replace(SelectG, "Select ", "")
            If is_Geografia() OrElse hayFiltroGeografia() Then
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    SelectG = "Select CONVERT(FLOAT,sum(mmes*split)) as mmes," & SelectG
                Else
                    SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
                End If
            Else
                SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
            End If
            ' The population select gets a null mmes in the same first position, so both column
            ' lists start with the same column name.
            SelectGPob = "Select null as mmes," & SelectGPob
        End If

        ' muestras goes after the measure columns and is not weighted by split, whatever network
        ' is active.
        If is_Muestras() Then SelectG = SelectG + "CONVERT(float,sum(muestras)) as muestras,"

        ' medidaMapa is set here as a side effect for every call.
        If [UserInfo].Product = "galvaliaVO" Then medidaMapa = "Transferencias" Else medidaMapa = "Matriculaciones"

        ' mmesa follows the same rule as mmes: it is weighted by split only when geography is in
        ' play, a network other than "0" is active and that network has data.
        If (is_Matr_aa() Or is_VO_aa() Or is_Ventas_aa()) Then
            If is_Geografia() OrElse hayFiltroGeografia() Then
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa*split)) as mmesa,"
                Else
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
                End If
            Else
                SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
            End If
        End If

        ' Every population column is added twice: as a NULL placeholder in SelectG and as a real
        ' sum in SelectGPob. This keeps the two column lists matched by name and order.
        If is_CuboPoblacion() Then
            Dim Temp_CuboFilas As String

            Temp_CuboFilas = VarCubo.VarCuboM
            'Split del cubo de medidas para sacar los elementos de población
            Dim CuboFilasAsArray() As String
            ' Elements keep their single quotes, so only exact quoted names match; 'Pob.1' maps to
            ' column Pob1.
            CuboFilasAsArray = Split(Temp_CuboFilas, ",")
            ' Example: VarCuboM "'Pob','Pob.2'" adds "NULL as Pob,NULL as Pob2," to SelectG and
            ' the two sums to SelectGPob. Split does not trim, so an element written " 'Pob.2'"
            ' with a leading space matches no Case and adds nothing.
            For Each elem As String In CuboFilasAsArray
                Select Case elem
                    Case "'Pob'" : SelectG &= "NULL as Pob," : SelectGPob &= "CONVERT(FLOAT,sum(Pob)) as Pob,"
                    Case "'Pob.1'" : SelectG &= "NULL as Pob1," : SelectGPob &= "CONVERT(FLOAT,sum(Pob1)) as Pob1,"
                    Case "'Pob.2'" : SelectG &= "NULL as Pob2," : SelectGPob &= "CONVERT(FLOAT,sum(Pob2)) as Pob2,"
                    Case "'Pob.3'" : SelectG &= "NULL as Pob3," : SelectGPob &= "CONVERT(FLOAT,sum(Pob3)) as Pob3,"
                    Case "'Pob.4'" : SelectG &= "NULL as Pob4," : SelectGPob &= "CONVERT(FLOAT,sum(Pob4)) as Pob4,"
                    Case "'Pob.5'" : SelectG &= "NULL as Pob5," : SelectGPob &= "CONVERT(FLOAT,sum(Pob5)) as Pob5,"
                End Select
            Next
        End If

        If WhereG.Length > 0 Then
            ' The segment and measure table joins always come first. idSeg is concatenated
            ' directly into the text.
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG
        Else
            ' The prefix ends with a space, so the optional lookup joins below can begin directly
            ' with "AND".
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID "
        End If

        ' Each lookup table (SERV, CLSMAT, ACTIV) is joined only when its dimension flag is on.
        ' Otherwise the table would be joined without a condition.
        If is_Servicio() Then
            WhereG = WhereG + "AND convert(tinyint, SERV.ID) = m.servicio "
        End If

        If is_TipoMatricula() Then WhereG &= "AND CLSMAT.ID=m.clsmat "

        If is_Actividad() Then
            WhereG = WhereG + "AND ACTIV.ID=m.pfpj "
        End If

        If is_GastoMedioMed() Or is_ConsumoMed() Then
            ' This grouping matches the fuel column added to the select for the consumption and
            ' spend measures. When is_Fuel is true, the fuel column is presumably grouped as a
            ' dimension already.
            If Not is_Fuel() Then GroupG &= "fuel,"

            ' This condition mirrors the one that added the year/month/fecha columns to SelectG,
            ' so the select and the GROUP BY stay consistent.
            If is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                GroupG &= "YEAR(fecha),MONTH(fecha),"
            End If
        End If

        ' WhereG is left ending in "and " so that the filters below can each append their own
        ' condition. Municipality and postcode joins are added only for networks with data or when
        ' incluirMuniCp is true.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            ' Joining on municipality and postcode as well as province needs the redes flag, an
            ' active network other than "0" with data, or incluirMuniCp. Otherwise only the
            ' province join is used.
            If [UserInfo].redes AndAlso UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            ElseIf incluirMuniCp() Then
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            Else
                WhereG = WhereG & " and t.idprov=m.idprov and "
            End If

        Else
            ' Without geography, WhereG still ends in " and ", so the filter section and its final
            ' four-character trim behave the same either way.
            WhereG = WhereG + " and "
        End If

        Dim i As Integer
        Dim MesesString As String()

        ' Reset on every call. tempAñoMesAcumulado is tested as a Boolean, so any non-zero value
        ' means a fecha column has already been added.
        tempAñoMes = 0 : tempAñoMesAcumulado = 0

        ' The date range and selected years and months are copied from VarConsultas into module
        ' fields before the loop; selAñoHasta and selMesHasta are read inside it.
        FechaDesde.strString = VarConsultas.FechaDesde
        FechaHasta.strString = VarConsultas.FechaHasta

        selAñoDesde = VarConsultas.SelAñoDesde
        selAñoHasta = VarConsultas.SelAñoHasta
        selMesDesde = VarConsultas.SelMesDesde
        selMesHasta = VarConsultas.SelMesHasta

        Str_Acum = "Jan-"
        If is_AcumuladoJapones() Then Str_Acum = "Apr-"

        MesesString = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
        ' selMesHasta must be 1 to 12 or the index is out of range. Example: 6 gives "Jan-Jun", or
        ' "Apr-Jun" for the Japanese accumulation.
        Str_Acum &= MesesString(selMesHasta - 1)

        Dim elemento As String
        ' Elements are compared with their single quotes included, so MatrizDim must hold names
        ' such as "'Año'" exactly; unknown names add nothing.
        For i = 0 To UBound(MatrizDim)
            elemento = MatrizDim(i).ToString

            Select Case elemento
                Case "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"
                    'Campos solo necesitan el select y la agrupación
                    If tempAñoMesAcumulado Then Continue For
                    ' In the average-spend case without a date dimension, a fecha column was
                    ' already selected and grouped, so the raw fecha is not added a second time.
                    If Not (is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año()) Then
                        SelectG &= "fecha,"
                        GroupG &= "fecha,"
                    End If
                    tempAñoMesAcumulado = 1
                ' Two select variants are produced. SelectG labels each row by its own date, while
                ' SelectG_Acum carries one fixed label for the whole accumulated period, built
                ' from Str_Acum and selAñoHasta.
                Case "'Acumulado'", "'Acum. japonés'"
                    'Campos necesitan del Select, agrupación y check
                    'Columna con el mes y año del periodo para la consulta acumulada
                    Dim selmes = "cast('" & Str_Acum & "' as char) as strMes," & "cast('" & selAñoHasta & "' as char) as strAnio,"
                    'Columna con el mes y año de cada fecha
                    Dim selAcum As String = "(SUBSTRING(CONVERT(VARCHAR(10), fecha, 105), 4,2)+' '+left(DATENAME(MM, fecha),3))  as strMes,  cast(year(fecha) as char) as strAnio,"

                    If is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                        ' The replacement swaps the per-month strAnio/strMes columns added earlier
                        ' for the accumulated labels, so those columns are not added twice.
                        SelectG_Acum = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", selmes)
                        SelectG = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", selAcum)
                    Else
                        SelectG_Acum = SelectG & selmes
                        SelectG &= selAcum
                    End If

                    GroupG &= "fecha,"
                    ' Both flags are set only if neither was already set, which stops later
                    ' fine-date elements from adding another fecha column.
                    If tempAñoMes = 0 And tempAñoMesAcumulado = 0 Then
                        tempAñoMes = 1 : tempAñoMesAcumulado = 1
                    End If
                ' 'Año' and 'Mes' each group by both year and month, and add the first-of-month
                ' fecha column only if no earlier element set tempAñoMes. 'Año + Mes' adds its
                ' fecha column regardless of the flag.
                Case "'Año'", "'Mes'", "'Año + Mes'"
                    Dim valor = MatrizDim(i).ToString
                    'Campos necesitan del Select, agrupación y check
                    Select Case valor
                        Case "'Año'"
                            SelectG &= "str(year(fecha)) as strAnio,"
                            GroupG &= "year(fecha),month(fecha),"
                            If tempAñoMes = 0 Then
                                ' The fecha value is built as a yyyyMM01 string, converted to
                                ' datetime and shifted by 5 hours.
                                SelectG &= "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                tempAñoMes = 1
                            End If
                        Case "'Mes'"
                            SelectG &= "str(month(fecha)) as strMes,"
                            GroupG &= "year(fecha),month(fecha),"
                            If tempAñoMes = 0 Then
                                SelectG &= "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                tempAñoMes = 1
                            End If
                        Case "'Año + Mes'"
                            SelectG &= "str(year(fecha)) as strAnio,"
                            GroupG &= "year(fecha),"
                            SelectG &= "str(month(fecha)) as strMes,"
                            GroupG &= "month(fecha),"
                            SelectG &= "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                            If tempAñoMes = 0 Then tempAñoMes = 1
                    End Select

                ' AnioMes and AnioMes01 are grouped as single columns and do not touch the
                ' tempAñoMes flags.
                Case "'Año / Mes'"
                    'Campos necesitan del Select, agrupación y check
                    SelectG &= "AnioMes,"
                    GroupG &= "AnioMes,"

                Case "'01 / Mes / Año'"
                    SelectG &= "convert(date,AnioMes01 ) as AnioMes01,"
                    GroupG &= "convert(date,AnioMes01 ),"
            End Select
        Next

        If SelectG <> "" Then
            ' Drops the trailing comma left by the last column added.
            SelectG = Left(SelectG, Len(SelectG) - 1)
        End If
        ' SelectG_Acum is a module field, so it is trimmed only when this or an earlier call
        ' filled it.
        If SelectG_Acum IsNot Nothing AndAlso SelectG_Acum <> "" Then
            SelectG_Acum = Left(SelectG_Acum, Len(SelectG_Acum) - 1)

        End If
        ' Example: with no grouped column, "group by " loses its space and becomes "group by",
        ' which is the exact text the agtr check below looks for.
        GroupG = Left(GroupG, Len(GroupG) - 1)

        '-----------------------------------------------------------

        ''LICENCIAS
        If VarProducto.Var_Licencias <> "" Then WhereG &= " bodytype in(" & VarProducto.Var_Licencias & ") and "
        'CANALES

        If [UserInfo].UsarCanalesMarca And Not String.IsNullOrEmpty([UserInfo].CanalesMarca) Then

            ' Brand channels filter only when UsarCanalesMarca is on and CanalesMarca is not
            ' empty; after that, Var_Canales still has to hold values.
            If VarCanales.Var_Canales <> "" Then WhereG &= " canales in (" & VarCanales.Var_Canales & ") and"
        End If
        ' A product filter is skipped when agrProducto names that same level.
        If Not String.IsNullOrEmpty(VarProducto.Var_Mercado) AndAlso agrProducto <> "mercado" Then WhereG &= " mercado in (" & VarProducto.Var_Mercado & ") and "

        ' Var_SEG_CC is appended as a complete condition rather than wrapped in "in (...)". Each
        ' filter ends in either "and " or " and", and the final trim of four characters removes
        ' either one. Example: "x in (1) and " becomes "x in (1) ", and "x in (1) and" becomes "x
        ' in (1) ".
        If Not String.IsNullOrEmpty(VarProducto.Var_SEG_CC) Then WhereG &= VarProducto.Var_SEG_CC & " and "
        If Not String.IsNullOrEmpty(VarProducto.Var_Seg) AndAlso agrProducto <> "seg" Then WhereG &= " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        If Not String.IsNullOrEmpty(VarProducto.Var_SubSeg) AndAlso agrProducto <> "subseg" Then WhereG &= " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        If Not String.IsNullOrEmpty(VarProducto.Var_Marca) AndAlso agrProducto <> "marca" Then WhereG &= " marca in (" & VarProducto.Var_Marca & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Modelo) AndAlso agrProducto <> "modelo" Then WhereG &= " modelo in (" & VarProducto.Var_Modelo & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_ModelYear) Then WhereG &= " modelyear in (" & VarProducto.Var_ModelYear & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_SerieAnio) Then WhereG &= " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_SerieMes) Then WhereG &= " seriemes in (" & VarProducto.Var_SerieMes & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_BodyType) Then WhereG &= " bodytype in (" & VarProducto.Var_BodyType & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Batalla) Then WhereG &= " batalla in (" & VarProducto.Var_Batalla & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_NPtas) Then WhereG &= " nptas in (" & VarProducto.Var_NPtas & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Traccion) Then WhereG &= " traccion in (" & VarProducto.Var_Traccion & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Fuel) Then WhereG &= " fuel in (" & VarProducto.Var_Fuel & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_CC) Then WhereG &= " CC in (" & VarProducto.Var_CC & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_NumCil) Then WhereG &= " numcil in (" & VarProducto.Var_NumCil & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_CV) Then WhereG &= " CV in (" & VarProducto.Var_CV & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Cambio) Then WhereG &= " cambio in (" & VarProducto.Var_Cambio & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Peso) Then WhereG &= " peso in (" & VarProducto.Var_Peso & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_PMA) Then WhereG &= " pma in (" & VarProducto.Var_PMA & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Precio) Then WhereG &= " precio in (" & VarProducto.Var_Precio & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Promocion) Then WhereG &= " promocion in (" & VarProducto.Var_Promocion & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Emisiones) Then WhereG &= " emisiones in (" & VarProducto.Var_Emisiones & ") and"
        If Not String.IsNullOrEmpty(VarProducto.Var_Acabados) Then WhereG &= " acabado in (" & VarProducto.Var_Acabados & ") and"
        '---------------------------------CAMPOS-------------------------------------------------------
        If Not String.IsNullOrEmpty(VarProducto.Var_Version) AndAlso agrProducto <> "version" Then WhereG &= " version in (" & VarProducto.Var_Version & ") and"
        '----------------------------------FIN CAMPOS-----------------------------------------------------
        WhereG = Left(WhereG, Len(WhereG) - 4)

        ' SelectG has already lost its trailing comma here, so agtr is joined with a leading comma
        ' unless SelectG is the bare "Select".
        If agrTerritorio <> "" Then

            ' agtr goes last; the check avoids a comma straight after "Select" when no other
            ' column was added.
            If SelectG.Trim = "Select" Then
                SelectG &= " agtr"
            Else
                SelectG &= ",agtr"
            End If

            If GroupG.Trim = "group by" Then
                GroupG &= " agtr "
            Else
                GroupG &= ",agtr "
            End If
        End If

        ' Every path past the dimension step returns True, including when no measure, filter or
        ' date element applied.
        Return True
    End Function


    ''' <summary>
    ''' sinComillas chooses whether to search for the name with or without its single quotes. InStr
    ''' returns 0 when it is not found, and any other position counts as True.
    ''' </summary>
    Public Function is_AcumuladoJapones(Optional ByVal sinComillas As Boolean = False) As Boolean
        Dim AcumuladoJap As String
        If sinComillas Then AcumuladoJap = "Acum. japonés" Else AcumuladoJap = "'Acum. japonés'"

        ' The VarCuboV, VarCuboH and VarCuboF lists are each searched, and a match in any one of
        ' them is enough. ConstruirG calls this with the default quoted form to choose the "Apr-"
        ' start of Str_Acum.
        is_AcumuladoJapones = False
        'Comprobar si está activo o no
        If InStr(1, VarCubo.VarCuboV, AcumuladoJap) Then is_AcumuladoJapones = True
        If InStr(1, VarCubo.VarCuboH, AcumuladoJap) Then is_AcumuladoJapones = True
        If InStr(1, VarCubo.VarCuboF, AcumuladoJap) Then is_AcumuladoJapones = True
    End Function


    Public Function is_CuboPoblacion() As Boolean
        ' This flag decides whether ConstruirG runs its population loop, and any other name
        ' containing "Pob" in VarCuboM also turns it on.
        Dim sw = False
        ' Any occurrence of "Pob" in VarCuboM counts, quoted or not.
        If InStr(1, VarCubo.VarCuboM, "Pob") Then sw = True
        Return sw
    End Function

    Public Function is_GeoNivel1() As Boolean
        Dim sw = False
        ' The search is unquoted, so any name in the three lists that contains "G.Nivel 1", for
        ' example one that continues with more digits, also returns True.
        If InStr(1, VarCubo.VarCuboV, "G.Nivel 1") Then sw = True
        If InStr(1, VarCubo.VarCuboH, "G.Nivel 1") Then sw = True
        If InStr(1, VarCubo.VarCuboF, "G.Nivel 1") Then sw = True
        Return sw
    End Function


End Module
