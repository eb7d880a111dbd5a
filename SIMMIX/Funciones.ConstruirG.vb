Imports SIMMIX.VarConfiguracion
Imports SIMMIX.Declaraciones
Imports SIMMIX.VarConsultas
Imports SIMMIX.VarProducto

Imports DevExpress.XtraCharts
Imports System.Math

Imports System.Drawing.Printing

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Nevron.Chart

Imports DevExpress.XtraPrinting
Imports System.Text.RegularExpressions
Imports DevExpress.Utils
Imports DevExpress.StoredProcedure.Generator
Imports NorraNix
Imports APP_Launcher
Imports Microsoft.VisualBasic.ApplicationServices
Imports DevExpress.XtraEditors
Imports DevExpress.LookAndFeel

Partial Module Funciones

    ''' <summary>
    ''' Builds the select, where and group-by text for the vehicle query from the chosen dimensions
    ''' and measures, plus a matching select for population. It returns False only when
    ''' ContruirSelectGFromDimensiones fails. The ByRef parameters shadow module fields of the same
    ''' names, so the caller gets the text back through them. Fields outside the function, such as
    ''' Str_Acum, SelectG_Acum, medidaMapa and the date selections, are also set as a side effect.
    ''' </summary>
    Private Function ConstruirG(MatrizDim As Object, ByRef SelectG As String,
                                       ByRef WhereG As String, ByRef GroupG As String,
                                       ByRef SelectGPob As String, ByRef GroupGPob As String) As Boolean

        SelectG = ""
        WhereG = ""
        ' The trailing space in "group by " matters. If no group column is ever added, the final
        ' comma trim at the end turns it into "group by", which is the value the agtr step checks
        ' for.
        GroupG = "group by "

        ' Later steps add to both ends of whatever SelectG, WhereG and GroupG hold after this
        ' builder returns.
        If Not ContruirSelectGFromDimensiones(MatrizDim, False, False) Then Return False

        Dim Sum As String = ""

        'Medidas de Vehículos
        Dim preSelect As String = ""

        ' preSelect stays empty unless one of the six volume measures is chosen. The weighted sums
        ' below then multiply by a bare column reference.
        If is_Matricul("") Or is_Matr_aa() Or is_VO("") Or is_VO_aa() Or is_Ventas("") Or is_Ventas_aa() Then
            preSelect = "mmes"
        End If

        ' Each fragment puts preSelect before the literal str%TERRstr and ends in a comma. That
        ' comma is trimmed once at the end. Example: with preSelect "mmes" this gives
        ' "CONVERT(BIGINT,sum(cc*m.mmesstr%TERRstr)) as ccx,".
        If is_CilindradaMed() Then Sum = Sum & "CONVERT(BIGINT,sum(cc*m." & preSelect & "str%TERRstr)) as ccx,"
        If is_PotenciaMed() Then Sum = Sum & "CONVERT(BIGINT,sum(cv*m." & preSelect & "str%TERRstr)) as cvx,"
        If is_PotenciaKWMed() Then Sum = Sum & "CONVERT(BIGINT,sum(ADIC1*m." & preSelect & "str%TERRstr)) as cvKWx,"
        If is_PesoMed() Then Sum = Sum & "CONVERT(BIGINT,sum(peso*m." & preSelect & "str%TERRstr)) as peso,"
        If is_BatallaMed() Then Sum = Sum & "CONVERT(BIGINT,sum(batalla*m." & preSelect & "str%TERRstr)) as batalla,"
        If is_PMAMed() Then Sum = Sum & "CONVERT(BIGINT,sum(pma*m." & preSelect & "str%TERRstr)) as pma,"
        If is_AlturaMed() Then Sum = Sum & "CONVERT(BIGINT,sum(altura*m." & preSelect & "str%TERRstr)) as altura,"
        If is_LongitudMed() Then Sum = Sum & "CONVERT(BIGINT,sum(longitud*m." & preSelect & "str%TERRstr)) as longitud,"
        If is_AnchuraMed() Then Sum = Sum & "CONVERT(BIGINT,sum(anchura*m." & preSelect & "str%TERRstr)) as anchura,"
        If is_AutonomiaMed() Then Sum = Sum & "CONVERT(BIGINT,sum(KMRange*m." & preSelect & "str%TERRstr)) as autonomia,"
        If is_EstrellasNCAPMed() Then Sum = Sum & "CONVERT(BIGINT,sum(EuroNCAP*m." & preSelect & "str%TERRstr)) as estrellasNCAP,"
        ' Unlike the lines above, this fragment and the ones for promotion, efficiency, declared
        ' price, km and consumption use the column without the "m." prefix.
        If is_PrecioMed() Or is_ValorEurosMed() Then Sum = Sum & "CONVERT(BIGINT,sum(prx*" & preSelect & "str%TERRstr)) as facturax,"
        If is_PromocionMed() Or is_InvPromocMed() Or is_PrecioAjustado() Or is_ValorAjustado() Then Sum = Sum & "sum(pmx*" & preSelect & "str%TERRstr) as invprmc,"
        If is_EmisionesMed() Then Sum = Sum & "CONVERT(float,sum(emisiones*m." & preSelect & "str%TERRstr)) as emi,CONVERT(float,sum(Co2x*m." & preSelect & "str%TERRstr)) as TotalCo2,"
        If is_EmisionesWLTPMed() Then Sum = Sum & "CONVERT(float,sum(emisiones_WLTP*m." & preSelect & "str%TERRstr)) as emiWLTP,CONVERT(float,sum(Co2WLTPx*m." & preSelect & "str%TERRstr)) as TotalCo2WLTP,"
        If is_EficienciaMed() Then Sum = Sum & "CONVERT(float,sum(Efix*" & preSelect & "str%TERRstr)) as TotalEfi,"
        If is_PrecioVODeclarado() Or is_ValorDeclarado() Then Sum = Sum & "CONVERT(BIGINT,sum(prvodecldo*" & preSelect & "str%TERRstr)) as prvodecldox,"
        If is_Km() Then Sum = Sum & "CONVERT(BIGINT,sum(kmVOx*" & preSelect & "str%TERRstr)) as kmx,"
        If is_ConsumoMed() Or is_GastoMedioMed() Or is_ConsumoElectMed() Or is_GastoMedioElectMed() Then Sum = Sum & "CONVERT(FLOAT,SUM(Consumption_Combined*" & preSelect & "str%TERRstr)) AS TotalConsumo,CONVERT(FLOAT,SUM(Consumption_Electric*" & preSelect & "str%TERRstr)) AS TotalConsumoElect,"
        If is_CapacidadBateriaMed() Then Sum = Sum & "CONVERT(float,sum(Battery_Capacity*m." & preSelect & "str%TERRstr)) as Battery_Capacity,"
        If is_TiempodeCargaMed() Then Sum = Sum & "CONVERT(float,sum(Battery_Loadtime*m." & preSelect & "str%TERRstr)) as Battery_Loadtime,"
        If is_KWmotoreléctricoMed() Then Sum = Sum & "CONVERT(float,sum(KW_2nd*m." & preSelect & "str%TERRstr)) as KW_2nd,"
        ' The fuel column is added only when fuel is not already a dimension, so it is not
        ' selected twice.
        If is_GastoMedioMed() Or is_GastoMedioElectMed() Then
            If Not is_Fuel() Then Sum = Sum & "fuel,"
            ' Builds a first-of-month datetime for fecha. The year is padded to four digits and
            ' the month to two, then '01' is added to form a yyyymmdd string, which is converted
            ' and shifted by five hours. The later date-dimension cases test the same condition,
            ' so that they do not add fecha again.
            If Not is_AñoMes() And Not is_Mes() And Not is_Año() Then Sum = Sum & "str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
        End If

        ' Measures come first, then the dimension columns from the builder.
        SelectG = "Select " & Sum & SelectG

        If is_Matricul("") Or is_VO("") Or is_Ventas("") Then
            ' Replace removes every "Select " in the text, not just the first. The keyword is
            ' added back below with mmes as the leading column.
            SelectG = Replace(SelectG, "Select ", "")

            If is_Geografia() OrElse hayFiltroGeografia() Then
                ' For a network user with network data, volume is weighted by split. Otherwise
                ' plain mmes is summed.
                If Not UserInfo.idRed = "0" AndAlso ContieneDatosRed() Then
                    SelectG = "Select CONVERT(FLOAT,sum(mmes*split)) as mmes," & SelectG
                Else
                    SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
                End If
            Else
                SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
            End If

            ' Gives the population select a null mmes column in the same leading place as the
            ' vehicle select's mmes.
            SelectGPob = "Select null as mmes," & SelectGPob
        End If

        If is_Muestras() Then SelectG = SelectG & "CONVERT(float,sum(muestras)) as muestras,"


        ' medidaMapa depends only on the product name, not on the chosen measures.
        If UserInfo.Product = "galvaliaVO" Then
            medidaMapa = "Transferencias"
        Else
            medidaMapa = "Matriculaciones"
        End If

        ' The previous-year volume mmesa follows the same split rule as mmes. It is appended
        ' rather than placed first.
        If is_Matr_aa() Or is_VO_aa() Or is_Ventas_aa() Then

            If is_Geografia() OrElse hayFiltroGeografia() Then
                If Not UserInfo.idRed = "0" AndAlso ContieneDatosRed() Then
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa*split)) as mmesa,"
                Else
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
                End If
            Else
                SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
            End If


        End If

        If is_CuboPoblacion() Then
            ' Entries of VarCuboM must keep their single quotes and have no surrounding spaces,
            ' because Split on "," does not trim. Unknown entries are ignored. Example:
            ' "'Pob','Pob.2'" adds "NULL as Pob,NULL as Pob2," to SelectG and two sums to
            ' SelectGPob, so both selects carry the same column names.
            For Each medidaPoblacion As String In Split(VarCubo.VarCuboM, ",")
                Select Case medidaPoblacion
                    Case "'Pob'"
                        SelectG &= "NULL as Pob,"
                        SelectGPob &= "CONVERT(FLOAT,sum(Pob)) as Pob,"
                    Case "'Pob.1'"
                        SelectG &= "NULL as Pob1,"
                        SelectGPob &= "CONVERT(FLOAT,sum(Pob1)) as Pob1,"
                    Case "'Pob.2'"
                        SelectG &= "NULL as Pob2,"
                        SelectGPob &= "CONVERT(FLOAT,sum(Pob2)) as Pob2,"
                    Case "'Pob.3'"
                        SelectG &= "NULL as Pob3,"
                        SelectGPob &= "CONVERT(FLOAT,sum(Pob3)) as Pob3,"
                    Case "'Pob.4'"
                        SelectG &= "NULL as Pob4,"
                        SelectGPob &= "CONVERT(FLOAT,sum(Pob4)) as Pob4,"
                    Case "'Pob.5'"
                        SelectG &= "NULL as Pob5,"
                        SelectGPob &= "CONVERT(FLOAT,sum(Pob5)) as Pob5,"
                End Select
            Next
        End If

        'Joins
        If WhereG.Length > 0 Then
            ' The join conditions always come first. The builder's own conditions follow the two
            ' spaces at the end directly, with no separator added here.
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG
        Else
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID "
        End If
        ' Each extra join starts with AND and ends in a space, so it chains onto the join text.
        If is_Servicio() Then WhereG &= "AND convert(tinyint, SERV.ID) = m.servicio "
        If is_TipoMatricula() Then WhereG &= "AND CLSMAT.ID=m.clsmat "
        If is_Actividad() Then WhereG &= "AND ACTIV.ID=m.pfpj "


        ' Year and month grouping is added only when no year or month dimension is chosen. This
        ' matches the strAnio, strMes and fecha expressions selected for average cost.
        If is_GastoMedioMed() Or is_ConsumoMed() Then
            If Not is_Fuel() Then GroupG = GroupG & "fuel,"
            If is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                GroupG = GroupG & "YEAR(fecha),MONTH(fecha),"
            End If
        End If

        If is_GastoMedioElectMed() Or is_ConsumoElectMed() Then
            If Not is_Fuel() Then GroupG = GroupG & "fuel,"
            If is_GastoMedioElectMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                GroupG = GroupG & "YEAR(fecha),MONTH(fecha),"
            End If
        End If

        ' Municipality and postcode are joined for network users and when incluirMuniCp holds;
        ' otherwise only province is joined. Every branch leaves a trailing "and " for the filters
        ' that follow.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If UserInfo.redes AndAlso Not UserInfo.idRed = "0" AndAlso ContieneDatosRed() Then
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            ElseIf incluirMuniCp() Then
                WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
            Else
                WhereG = WhereG & " and t.idprov=m.idprov and "
            End If
        Else
            WhereG = WhereG & " and "
        End If

        ' These flags make sure the fecha column is added only once, however many date dimensions
        ' are chosen.
        tempAñoMes = 0
        tempAñoMesAcumulado = 0

        FechaDesde.strString = VarConsultas.FechaDesde
        FechaHasta.strString = VarConsultas.FechaHasta
        selAñoDesde = VarConsultas.SelAñoDesde
        selAñoHasta = VarConsultas.SelAñoHasta
        selMesDesde = VarConsultas.SelMesDesde
        selMesHasta = VarConsultas.SelMesHasta


        ' The cumulative label starts at January, or at April for the Japanese total, and ends at
        ' the month of selMesHasta. Example: "06" gives "Jan-Jun". A value outside "01" to "12"
        ' leaves only "Jan-" or "Apr-".
        Str_Acum = "Jan-"
        If is_AcumuladoJapones(False) = True Then
            Str_Acum = "Apr-"
        End If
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

        For i = 0 To UBound(MatrizDim)
            Select Case MatrizDim(i)
                ' Finer time dimensions select raw fecha. It is skipped when the average-cost
                ' block above has already selected a fecha column.
                Case "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"
                    If tempAñoMesAcumulado = 0 Then
                        If Not ((is_GastoMedioMed() Or is_GastoMedioElectMed()) And Not is_AñoMes() And Not is_Mes() And Not is_Año()) Then
                            SelectG = SelectG & "fecha,"
                            GroupG = GroupG & "fecha,"
                        End If
                        tempAñoMesAcumulado = 1
                    End If

                ' Two variants are built. SelectG_Acum labels the whole range with Str_Acum and
                ' selAñoHasta, while SelectG takes month labels from each row's date. SelectG_Acum
                ' is copied from SelectG at this moment, so columns that later dimensions add go
                ' only to SelectG.
                Case "'Acumulado'", "'Acum. japonés'"
                    Dim selectAcumulado As String = "cast('" & Str_Acum & "' as char) as strMes,cast('" & selAñoHasta & "' as char) as strAnio,"
                    ' Style 105 formats the date as dd-mm-yyyy, so characters 4 and 5 are the
                    ' month. A March row gives "03 Mar".
                    Dim selectAcumuladoGastoMedio As String = "(SUBSTRING(CONVERT(VARCHAR(10), fecha, 105), 4,2)+' '+left(DATENAME(MM, fecha),3))  as strMes,  cast(year(fecha) as char) as strAnio,"

                    If (is_GastoMedioMed() Or is_GastoMedioElectMed()) And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                        ' In the average-cost case the date fragment selected earlier is replaced
                        ' in place, and its fecha column stays. In the other case the labels are
                        ' appended.
                        SelectG_Acum = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", selectAcumulado)
                        SelectG = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", selectAcumuladoGastoMedio)
                    Else
                        SelectG_Acum = SelectG & selectAcumulado
                        SelectG = SelectG & selectAcumuladoGastoMedio
                    End If

                    GroupG = GroupG & "fecha,"
                    ' Both flags are set only when neither was set. This stops the year and month
                    ' cases from adding the fecha expression again.
                    If tempAñoMes = 0 And tempAñoMesAcumulado = 0 Then
                        tempAñoMes = 1
                        tempAñoMesAcumulado = 1
                    End If

                Case "'Año'", "'Mes'", "'Año + Mes'"
                    Select Case MatrizDim(i)
                        Case "'Año'"
                            SelectG = SelectG & "str(year(fecha)) as strAnio,"
                            ' Both year and month are grouped because the fecha expression uses
                            ' month(fecha). It must be derived from grouped expressions for the
                            ' query to be valid.
                            GroupG = GroupG & "year(fecha),month(fecha),"
                            If tempAñoMes = 0 Then
                                SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                tempAñoMes = 1
                            End If
                        Case "'Mes'"
                            SelectG = SelectG & "str(month(fecha)) as strMes,"
                            GroupG = GroupG & "year(fecha),month(fecha),"
                            If tempAñoMes = 0 Then
                                SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                tempAñoMes = 1
                            End If
                        Case "'Año + Mes'"
                            SelectG = SelectG & "str(year(fecha)) as strAnio,"
                            GroupG = GroupG & "year(fecha),"
                            SelectG = SelectG & "str(month(fecha)) as strMes,"
                            GroupG = GroupG & "month(fecha),"
                            ' This case adds the fecha expression whatever the flag holds, so it
                            ' relies on the dimension list to avoid a second copy.
                            SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                            If tempAñoMes = 0 Then tempAñoMes = 1
                    End Select

                ' AnioMes and AnioMes01 are selected as they stand and need no fecha handling.
                Case "'Año / Mes'"
                    SelectG = SelectG & "AnioMes,"
                    GroupG = GroupG & "AnioMes,"

                Case "'01 / Mes / Año'"
                    SelectG = SelectG & "convert(date,AnioMes01 ) as AnioMes01,"
                    GroupG = GroupG & "convert(date,AnioMes01 ),"

            End Select

        Next i

        ' Removes the trailing comma left by the fragments above.
        If SelectG <> "" Then
            SelectG = Left(SelectG, Len(SelectG) - 1)
        End If

        If SelectG_Acum IsNot Nothing AndAlso SelectG_Acum <> "" Then
            SelectG_Acum = Left(SelectG_Acum, Len(SelectG_Acum) - 1)
        End If

        ' With no group column, "group by " becomes "group by".
        GroupG = Left(GroupG, Len(GroupG) - 1)


        ' Each filter list is inserted as-is, so it must already be valid SQL, such as a quoted
        ' comma-separated list. A filter is skipped when its list is empty, and some are also
        ' skipped when agrProducto aggregates at that same level.
        If VarProducto.Var_Licencias <> "" Then WhereG = WhereG & " bodytype in(" & VarProducto.Var_Licencias & ") and "
        If VarCanales.Var_Canales <> "" Then WhereG = WhereG & " canales in (" & VarCanales.Var_Canales & ") and"
        If VarCanales.Var_SubCanales <> "" Then WhereG = WhereG & " desgsubcanal in (" & VarCanales.Var_SubCanales2 & ") and"

        If VarProducto.Var_Mercado <> "" AndAlso agrProducto <> "mercado" Then WhereG = WhereG & " mercado in (" & VarProducto.Var_Mercado & ") and "
        ' Var_SEG_CC is inserted as a whole condition, not as a list inside "in (...)".
        If VarProducto.Var_SEG_CC <> "" Then WhereG = WhereG & VarProducto.Var_SEG_CC & " and "
        If VarProducto.Var_Seg <> "" AndAlso agrProducto <> "seg" Then WhereG = WhereG & " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        If VarProducto.Var_SubSeg <> "" AndAlso agrProducto <> "subseg" Then WhereG = WhereG & " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        If VarProducto.Var_Marca <> "" AndAlso agrProducto <> "marca" Then WhereG = WhereG & " marca in (" & VarProducto.Var_Marca & ") and"
        If VarProducto.Var_Modelo <> "" AndAlso agrProducto <> "modelo" Then WhereG = WhereG & " modelo in (" & VarProducto.Var_Modelo & ") and"
        If VarProducto.Var_ModelYear <> "" Then WhereG = WhereG & " modelyear in (" & VarProducto.Var_ModelYear & ") and"
        If VarProducto.Var_SerieAnio <> "" Then WhereG = WhereG & " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        If VarProducto.Var_SerieMes <> "" Then WhereG = WhereG & " seriemes in (" & VarProducto.Var_SerieMes & ") and"
        If VarProducto.Var_BodyType <> "" Then WhereG = WhereG & " bodytype in (" & VarProducto.Var_BodyType & ") and"
        If VarProducto.Var_Batalla <> "" Then WhereG = WhereG & " batalla in (" & VarProducto.Var_Batalla & ") and"
        If VarProducto.Var_NPtas <> "" Then WhereG = WhereG & " nptas in (" & VarProducto.Var_NPtas & ") and"
        If VarProducto.Var_Traccion <> "" Then WhereG = WhereG & " traccion in (" & VarProducto.Var_Traccion & ") and"
        If VarProducto.Var_Fuel <> "" Then WhereG = WhereG & " fuel in (" & VarProducto.Var_Fuel & ") and"
        If VarProducto.Var_CC <> "" Then WhereG = WhereG & " CC in (" & VarProducto.Var_CC & ") and"
        If VarProducto.Var_NumCil <> "" Then WhereG = WhereG & " numcil in (" & VarProducto.Var_NumCil & ") and"
        If VarProducto.Var_CV <> "" Then WhereG = WhereG & " CV in (" & VarProducto.Var_CV & ") and"
        If VarProducto.Var_Cambio <> "" Then WhereG = WhereG & " cambio in (" & VarProducto.Var_Cambio & ") and"
        If VarProducto.Var_Peso <> "" Then WhereG = WhereG & " peso in (" & VarProducto.Var_Peso & ") and"
        If VarProducto.Var_PMA <> "" Then WhereG = WhereG & " pma in (" & VarProducto.Var_PMA & ") and"
        If VarProducto.Var_Precio <> "" Then WhereG = WhereG & " precio in (" & VarProducto.Var_Precio & ") and"
        If VarProducto.Var_Promocion <> "" Then WhereG = WhereG & " promocion in (" & VarProducto.Var_Promocion & ") and"
        If VarProducto.Var_Emisiones <> "" Then WhereG = WhereG & " emisiones in (" & VarProducto.Var_Emisiones & ") and"
        If VarProducto.Var_Acabados <> "" Then WhereG = WhereG & " acabado in (" & VarProducto.Var_Acabados & ") and"
        If VarProducto.Var_Version <> "" AndAlso agrProducto <> "version" Then WhereG = WhereG & " version in (" & VarProducto.Var_Version & ") and"

        'Where(Condiciones)
        WhereG = Left(WhereG, Len(WhereG) - 4)

        ' The Trim checks catch a clause that holds only its keyword. There the column is added
        ' with a space instead of a leading comma.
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

        ' Reaching this point always returns True. No later step can fail once the builder has
        ' succeeded.
        Return True


    End Function

End Module
