Imports NorraNix
Imports NorraNix.FuncionesWhere
Imports System.Data.SqlClient
Imports DevExpress.BarCodes
Imports ZENVORIO.Declaraciones
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports System.Text.RegularExpressions
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports NorraNix.cls_DataBase
Imports NorraNix.cls_Acceso
Imports System.Math


Partial Module Funciones

    ''' <summary>
    ''' Builds one complete aggregate SQL statement in SelectM from the quoted dimension names in
    ''' dimensiones and from module-level filter state. It fills FromM, WhereM and GroupM along the
    ''' way, appends them to SelectM at the end, and sets UserInfo.tableQuery to the table the final
    ''' text queries. Callers should read the finished query from SelectM; the other ByRef outputs
    ''' keep their pieces, and WhereM and GroupM have their trailing separators already trimmed.
    ''' </summary>
    Private Sub ConstruirM(ByVal dimensiones As Object, ByRef SelectM As String, ByRef FromM As String, ByRef WhereM As String, ByRef GroupM As String)

        'va concatenando las dimensiones pedidas a select y group by
        SelectM = ""
        FromM = ""
        WhereM = ""
        GroupM = ""

        Dim TablaFrom As String = ""

        ' TablaFrom names the measure column that is summed and that weights every average below;
        ' only these indicator checks set it to mmes.
        If is_Matricul() Or is_Matr_aa() Or is_VO() Or is_VO_aa() Or is_Ventas() Or is_Ventas_aa() Then
            TablaFrom = "mmes"
        End If

        ' Set once a canales column has been emitted, so the later join block does not add a
        ' second one.
        Dim canalesIncluidos As Boolean = False

        ' Elements arrive wrapped in single quotes (for example 'Bastidor'), so every Case label
        ' includes the quotes; a name that matches no Case adds nothing.
        For i As Integer = 0 To UBound(dimensiones)
            Select Case dimensiones(i)

                Case "'Bastidor'"
                    SelectM = SelectM & "bastidor,"
                    GroupM = GroupM & "bastidor,"

                Case "'Renting'"
                    SelectM = SelectM & "can.renting,"
                    GroupM = GroupM & "can.renting,"

                Case "'Canales'"
                    ' With brand channels on, the UserInfo.CanalesMarca text is used unchanged as
                    ' a column expression, aliased canales in the select and repeated as is in the
                    ' group by.
                    If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                        SelectM = SelectM & UserInfo.CanalesMarca & " as canales,"
                        GroupM = GroupM & UserInfo.CanalesMarca & ","
                    Else
                        ' Stops can.canales being added twice if 'Canales' appears more than once
                        ' in dimensiones.
                        If Not canalesIncluidos Then
                            SelectM = SelectM & "can.canales,"
                            GroupM = GroupM & "can.canales,"
                        End If
                    End If

                    canalesIncluidos = True

                Case "'Dsg SubCanales'"
                    SelectM = SelectM & "can.desgsubcanal,"
                    GroupM = GroupM & "can.desgsubcanal,"

                Case "'SubCanales'"
                    'a veces puede venir subcanales en las dimensiones seleccionadas como en acuerdos
                    If SelectM.IndexOf("can.subcanal") = -1 Then
                        SelectM = SelectM & "can.subcanal,"
                    End If
                    If GroupM.IndexOf("can.subcanal") = -1 Then
                        GroupM = GroupM & "can.subcanal,"
                    End If

                Case "'Tipo Matricula'"
                    SelectM = SelectM & "str(clsmat) as clsmat,"
                    GroupM = GroupM & "clsmat,"

                ' Both dimension names map to the same pfpj column.
                Case "'Actividad'", "'Catalogado'"
                    SelectM = SelectM & "pfpj,"
                    GroupM = GroupM & "pfpj,"

                Case "'Servicio'"
                    SelectM = SelectM & "str(servicio) as servicio,"
                    GroupM = GroupM & "servicio,"

                Case "'Edad Usado'"
                    SelectM = SelectM & "edad_usado,"
                    GroupM = GroupM & "edad_usado,"

                Case "'Edad VN'"
                    SelectM = SelectM & "edad_vn,"
                    GroupM = GroupM & "edad_vn,"

                Case "'Tr. Edad Usado'"
                    ' The column is added here only when is_edad_usado() returns false.
                    If Not is_edad_usado() Then
                        SelectM = SelectM & "edad_usado,"
                        GroupM = GroupM & "edad_usado,"
                    End If
                Case "'Tr. Edad VN'"
                    If Not is_edad_vn() Then
                        SelectM = SelectM & "edad_vn,"
                        GroupM = GroupM & "edad_vn,"
                    End If
                Case "'Agrupados Canales'"
                    If Not is_canales_o_subcanales() Then
                        SelectM = SelectM & "canales,"
                        GroupM = GroupM & "canales,"
                    End If

                Case "'Agrp Subcanales'"
                    If SelectM.IndexOf("can.subcanal") = -1 Then
                        SelectM = SelectM & "can.subcanal,"
                    End If
                    If GroupM.IndexOf("can.subcanal") = -1 Then
                        GroupM = GroupM & "can.subcanal,"
                    End If
            End Select
        Next
        ' Territory keys are always grouped first; they are stripped again near the end when the
        ' chosen table has no such detail.
        GroupM = " group by PRICARID,idprov,nmuni,cpost," & GroupM

        ' Example: with mmes as the measure, the statement starts "Select sum(mmes) as mmes,"
        ' followed by the dimension columns.
        SelectM = "Select sum(" & TablaFrom & ") as " & TablaFrom & "," & SelectM  'sumatorio general,clsmat
        ''en media pondero

        If is_PrecioMed() Or is_ValorEurosMed() Then
            ' Weighted mean: rows with mmes 2 at price 10 and mmes 3 at price 20 give
            ' (2*10+3*20)/5 = 16. A zero total returns 0 instead of dividing by zero; a negative
            ' total matches neither branch, so SQL returns NULL.
            SelectM = SelectM & " prx=case when sum(" & TablaFrom & ")=0 then 0 when sum(" & TablaFrom & ")>0 then sum(" & TablaFrom & " * preciom)/sum(" & TablaFrom & ") end, "
        End If
        If is_PromocionMed() Or is_InvPromocMed() Or is_PrecioAjustado() Or is_ValorAjustado() Then
            SelectM = SelectM & " pmx=case when sum(" & TablaFrom & ")=0 then 0 when sum(" & TablaFrom & ")>0 then sum(" & TablaFrom & " * promom)/sum(" & TablaFrom & ") end, "
        End If
        If is_EmisionesMed() Or is_ConsumoMed() Or is_GastoMedioMed() Then
            SelectM = SelectM & " Co2x=case when sum(" & TablaFrom & ")=0 then 0 when sum(" & TablaFrom & ")>0 then sum(" & TablaFrom & " * emision)/sum(" & TablaFrom & ") end , "
        End If
        If is_EficienciaMed() Then
            SelectM = SelectM & " Efix=case when sum(" & TablaFrom & ")=0 then 0 when sum(" & TablaFrom & ")>0 then sum(" & TablaFrom & " * vintrscom)/sum(" & TablaFrom & ") end , "
        End If
        If is_PrecioVODeclarado() Or is_PrecioVODeclarado() Then
            SelectM = SelectM & " prvodecldo=case when sum(" & TablaFrom & ")=0 then 0 when sum(" & TablaFrom & ")>0 then sum(" & TablaFrom & " * equipam)/sum(" & TablaFrom & ") end, "
        End If
        If is_Km() Then
            SelectM = SelectM & " kmVOx=case when sum(" & TablaFrom & ")=0 then 0 when sum(" & TablaFrom & ")>0 then sum(" & TablaFrom & " * vintrscom)/sum(" & TablaFrom & ") end, "
        End If
        ' Adds a plain fecha column for the average-spend case when no year or month dimension
        ' exists; a later day or accumulated dimension rewrites this entry with Replace instead of
        ' adding a second one.
        If (is_GastoMedioMed() Or is_ConsumoMed()) AndAlso (is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año()) Then
            SelectM = SelectM & "fecha,"
            GroupM = GroupM & "fecha,"
        End If

        SelectM = SelectM & " PRICARID,idprov,nmuni,cpost,"
        ' Default source table; UserInfo.tableQuery tracks the current name so the join
        ' placeholder can be resolved at the end.
        FromM = " from matrix_s "
        UserInfo.tableQuery = "matrix_s"

        ' Variants ending in _aa read table matrix and also return sum(mmesa).
        If is_Matr_aa() Or is_VO_aa() Or is_Ventas_aa() Then
            SelectM = SelectM & "sum(mmesa) as mmesa,"
            FromM = " from matrix "
            UserInfo.tableQuery = "matrix"


        End If

        If is_Muestras() Then
            SelectM = SelectM & "sum(clsmat) as muestras,"
        End If

        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            ' Joins the channel table, filtered by the current product, as derived table CAN; its
            ' join conditions are added to WhereM further down.
            FromM = FromM & ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "') CAN "
        End If

        ' Module-level flags ensure fecha is emitted at most once per call; tempAñoMes covers year
        ' and month dimensions, tempAñoMesAcumulado covers day, week and quarter ones. They must
        ' be reset here because they outlive the call.
        tempAñoMes = 0
        tempAñoMesAcumulado = 0

        FechaDesde.strString = VarConsultas.FechaDesde
        FechaHasta.strString = VarConsultas.FechaHasta
        selAñoDesde = VarConsultas.SelAñoDesde
        selAñoHasta = VarConsultas.SelAñoHasta
        selMesDesde = VarConsultas.SelMesDesde
        selMesHasta = VarConsultas.SelMesHasta

        ' Example: with selMesHasta "03", Str_Acum becomes "Jan-Mar" and Str_Acum2 becomes "03
        ' Mar"; a value outside "01" to "12" leaves only the prefixes.
        Str_Acum = "Jan-"
        Str_Acum2 = selMesHasta & " "

        Select Case selMesHasta
            Case "01" : Str_Acum &= "Jan" : Str_Acum2 &= "Jan"
            Case "02" : Str_Acum &= "Feb" : Str_Acum2 &= "Feb"
            Case "03" : Str_Acum &= "Mar" : Str_Acum2 &= "Mar"
            Case "04" : Str_Acum &= "Apr" : Str_Acum2 &= "Apr"
            Case "05" : Str_Acum &= "May" : Str_Acum2 &= "May"
            Case "06" : Str_Acum &= "Jun" : Str_Acum2 &= "Jun"
            Case "07" : Str_Acum &= "Jul" : Str_Acum2 &= "Jul"
            Case "08" : Str_Acum &= "Aug" : Str_Acum2 &= "Aug"
            Case "09" : Str_Acum &= "Sep" : Str_Acum2 &= "Sep"
            Case "10" : Str_Acum &= "Oct" : Str_Acum2 &= "Oct"
            Case "11" : Str_Acum &= "Nov" : Str_Acum2 &= "Nov"
            Case "12" : Str_Acum &= "Dec" : Str_Acum2 &= "Dec"
        End Select

        For i As Integer = 0 To UBound(dimensiones)
            Select Case dimensiones(i)
                Case "'Edad Usado'"

                    ' The 'Edad Usado' dimension also needs the date, so it sets both flags and
                    ' blocks any other date column.
                    If tempAñoMes = 0 And tempAñoMesAcumulado = 0 Then

                        SelectM = SelectM & "fecha,"
                        GroupM = GroupM & "fecha,"

                        tempAñoMes = 1
                        tempAñoMesAcumulado = 1

                    End If

                Case "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"

                    If tempAñoMesAcumulado = 0 Then

                        ' In the average-spend case fecha was already added to both select and
                        ' group by, so only the select entry is rewritten with the five-hour
                        ' shift.
                        If is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                            SelectM = SelectM.Replace("fecha,", "DATEADD (HH, 5,fecha)  as fecha,")
                        Else
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                        End If

                        tempAñoMesAcumulado = 1
                    End If

                Case "'Acumulado'"
                    Dim StrMesAcumulado As String = "cast('" & Str_Acum & "' as char) as strMes,cast('" & selAñoHasta & "' as char) as strAnio,"

                    If (tempAñoMes = 0 And tempAñoMesAcumulado = 0) Then

                        If is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                            SelectM = SelectM.Replace("fecha,", "DATEADD (HH, 5,fecha)  as fecha,")
                        Else
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                        End If

                        tempAñoMes = 1
                        tempAñoMesAcumulado = 1

                    End If

                Case "'Año'", "'Mes'", "'Año + Mes'"
                    Select Case dimensiones(i)
                        Case "'Año'"
                            ' 'Año', 'Mes' and 'Año + Mes' all emit the same shifted fecha column;
                            ' the flag keeps it to one copy.
                            If tempAñoMes = 0 Then
                                SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                                GroupM = GroupM & "fecha,"
                                tempAñoMes = 1
                            End If
                        Case "'Mes'"
                            If tempAñoMes = 0 Then
                                SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                                GroupM = GroupM & "fecha,"
                                tempAñoMes = 1
                            End If
                        Case "'Año + Mes'"
                            If tempAñoMes = 0 Then
                                SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                                GroupM = GroupM & "fecha,"
                                tempAñoMes = 1
                            End If
                    End Select
                Case "'Año / Mes'"
                    ' Style 111 formats the date as yyyy/mm/dd, and VARCHAR(7) keeps only yyyy/mm,
                    ' so rows group by calendar month. The same expression is repeated in the
                    ' group by because the alias cannot be used there.
                    SelectM = SelectM & "CONVERT(VARCHAR(7), DATEADD (HH, 5,fecha), 111) as AnioMes,"
                    GroupM = GroupM & "CONVERT(VARCHAR(7), DATEADD (HH, 5,fecha), 111),"


            End Select
        Next

        Dim FechaHastaFinMes As String
        FechaHastaFinMes = FechaFinMes(VarConsultas.FechaHastaFormat)

        ' Limits rows to the requested range, with the end date moved by FechaFinMes and shifted
        ' five hours, and never later than the user's data date shifted the same way. The clause
        ' ends in "AND " so every later fragment can follow it directly.
        WhereM = "where fecha between '" & VarConsultas.FechaDesdeFormat2 & "' AND DATEADD (hh, 5,'" & FechaHastaFinMes & "') AND  fecha<=" & "DATEADD (hh, 5,'" & dateUser.DateDataUserFormat2 & "') AND "

        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            ' STR*TABLAMATRIX*STR is a placeholder, because the final table name is only known
            ' after the renaming below.
            WhereM = WhereM & " CAN.CANALES=STR*TABLAMATRIX*STR.CANALES AND CAN.DESGSUBCANAL=STR*TABLAMATRIX*STR.SUBCANAL AND CAN.RENTING =STR*TABLAMATRIX*STR.TIPO_DATO AND "
            ' When the channel table is joined but no 'Canales' dimension was requested, a canales
            ' column is still added to the select and group by.
            If Not canalesIncluidos Then
                If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    SelectM = SelectM & UserInfo.CanalesMarca & " as canales,"
                    GroupM = GroupM & UserInfo.CanalesMarca & ","
                Else
                    If Not canalesIncluidos Then
                        SelectM = SelectM & "can.canales,"
                        GroupM = GroupM & "can.canales,"
                    End If
                End If
                canalesIncluidos = True
            End If
        End If

        If is_Bastidor() Then
            Dim Ini As String = GetDateBastidor() 'dd/mm/yyyy
            ' Converts a dd/mm/yyyy string to yyyymmdd by taking characters 6-9, 3-4 and 0-1.
            Dim DiaIni As String = Ini.Substring(6, 4) & Ini.Substring(3, 2) & Ini.Substring(0, 2)
            WhereM = WhereM & " fecha>='" & DiaIni & "' and "
        End If

        ' A territory filter is skipped when results are already grouped at that same level
        ' (agrTerritorio). The Var_ lists are pasted inside IN (...) unchanged, so they must
        ' already be comma-separated and quoted.
        If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
            WhereM = WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
        End If
        If agrTerritorio = "" AndAlso VarTerritorio.Var_Provincia = "" And is_Geografia() Then
            If VarTerritorio.Var_Provincia <> "" Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                WhereM = WhereM & VarConsultas.WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If

        If VarTerritorio.Var_Municipio <> "" AndAlso agrTerritorio <> "nmuni" Then
            WhereM = WhereM & " nmuni in (" & VarTerritorio.Var_Municipio & ") and"
        End If


        If VarTerritorio.Var_Cp <> "" AndAlso agrTerritorio <> "cpost" Then
            WhereM = WhereM & " cpost in (" & VarTerritorio.Var_Cp & ") and"
        End If

        If VarCanales.Var_Renting <> "" Then
            WhereM = WhereM & " TIPO_DATO in (" & VarCanales.Var_Renting & ") and"
        End If

        ' The channel filter uses can.canales only when brand channels are off or empty.
        If (Not CBool(UserInfo.UsarCanalesMarca) Or UserInfo.CanalesMarca = "") AndAlso VarCanales.Var_Canales <> "" Then
            WhereM = WhereM & " can.canales in (" & VarCanales.Var_Canales & ") and"
        End If

        If VarCanales.Var_SubCanales <> "" Then
            WhereM = WhereM & " can.subcanal in (" & VarCanales.Var_SubCanales & ") and"
        End If

        If VarCanales.Var_TipoMatricula <> "" Then
            ' For this one product value, the registration-type filter is applied to edad_usado
            ' instead of clsmat.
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

        If VarEficiencia.Var_Eficiencia <> "" Then
            WhereM &= ConstruirWhereEficiencia()
        End If

        ' Every fragment ends in a four-character "and " or " and", so removing four characters
        ' drops the trailing conjunction; a bare "where " of six characters becomes an empty
        ' clause.
        If Len(WhereM) = 6 Then
            WhereM = ""
        Else
            WhereM = Left(WhereM, Len(WhereM) - 4)
        End If

        ' Each select and group entry was appended with a trailing comma; this removes the last
        ' one.
        SelectM = Left(SelectM, Len(SelectM) - 1)
        GroupM = Left(GroupM, Len(GroupM) - 1)

        SelectM = SelectM & FromM & WhereM & GroupM

        ' When no municipality or postcode detail is needed, nmuni and cpost are removed and the
        ' query switches to the _p table. Without geography, all three territory keys are removed
        ' and the _m table is used. Example: ",idprov,nmuni,cpost,x" becomes ",x" in the group by.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If Not UserInfo.redes OrElse UserInfo.idRed = "0" OrElse Not ContieneDatosRed() Then
                If Not incluirMuniCp() Then
                    SelectM = Replace(SelectM, ",nmuni,cpost", "")

                    ' matrix_s is checked first because replacing plain "matrix" inside it would
                    ' produce the wrong name.
                    If InStr(1, SelectM, "matrix_s") <> 0 Then
                        SelectM = Replace(SelectM, "matrix_s", "matrix_sp")
                        UserInfo.tableQuery = "matrix_sp"
                    Else
                        SelectM = Replace(SelectM, "matrix", "matrix_p")
                        UserInfo.tableQuery = "matrix_p"
                    End If
                End If
            End If
        Else
            SelectM = Replace(SelectM, ",idprov,nmuni,cpost", "")

            If InStr(1, SelectM, "matrix_s") <> 0 Then
                SelectM = Replace(SelectM, "matrix_s", "matrix_sm")
                UserInfo.tableQuery = "matrix_sm"
            Else
                SelectM = Replace(SelectM, "matrix", "matrix_m")
                UserInfo.tableQuery = "matrix_m"
            End If

        End If

        ' Only now is the final table known, so the join conditions can name it.
        SelectM = SelectM.Replace("STR*TABLAMATRIX*STR", UserInfo.tableQuery)

    End Sub

    ''' <summary>
    ''' Returns, as late-bound text, a parenthesised OR of vintrscom ranges, one per selected
    ''' efficiency letter, ending in ") and " so ConstruirM can append it directly. Example:
    ''' "'A','C'" yields the -100..-25 and -15..-4.999999999999 ranges joined by OR.
    ''' </summary>
    Private Function ConstruirWhereEficiencia()
        Dim Where As Object

        Where = " ("

        For Each elem As String In Split(VarEficiencia.Var_Eficiencia, ",")
            ' Quotes are stripped so 'A' matches the Case label A; letters without a Case are
            ' ignored.
            Dim elemSin As String = Replace(elem, "'", "")

            Select Case elemSin
                Case "A"
                    Where += " (vintrscom between -100 And -25) OR "
                Case "B"
                    Where += " (vintrscom between -25 And -15) OR "
                Case "C"
                    Where += " (vintrscom between -15 And -4.999999999999) OR "
                Case "D"
                    Where += " (vintrscom between -4.999999999998 And 5) OR "
                Case "E"
                    Where += " (vintrscom between 5 And 15) OR "
                Case "F"
                    Where += " (vintrscom between 15 And 25) OR "
                Case "G"
                    Where += " (vintrscom > 25) OR "
                Case "-"
                    Where += " (vintrscom = -4.999999999999) OR "
            End Select
        Next

        ' Removes the final "OR " while keeping one space before the closing parenthesis.
        Where = Where.ToString.Substring(0, Where.ToString.Length - 3)
        Where += ") and "

        Return Where
    End Function
End Module
