Imports PELRAVEL_Base

Partial Module Funciones
    ''' <summary>
    ''' Builds the text of one aggregate SQL query from a list of quoted dimension labels and
    ''' returns the finished statement in SelectM, while FromM, WhereM and GroupM keep their
    ''' separate parts. A first pass maps each label to a column expression and adds it to both the
    ''' select list and the GROUP BY list. Some of these columns come from per-company definitions
    ''' read from usrDefSubcanalesEmpresa. Weighted-average measures, the base territory columns,
    ''' the source table and joins are then added, and a second pass adds date columns. The filter
    ''' conditions follow, and each fragment ends in a comma or "and" that is trimmed before the
    ''' parts are joined. Last, the table is swapped for a reduced variant based on geography, the
    ''' STR*TABLAMATRIX*STR placeholder is replaced with the chosen table, and module-level date
    ''' fields are set along the way.
    ''' </summary>
    Private Sub ConstruirM(ByVal dimensiones As Object, ByRef SelectM As String, ByRef FromM As String, ByRef WhereM As String, ByRef GroupM As String)
        ' The four outputs are ByRef and the body only appends to them, so they must start empty
        ' or text from an earlier call would be kept.
        SelectM = ""
        FromM = ""
        WhereM = ""
        GroupM = ""
        Dim ejec As String = ""
        Dim i As Integer

        ' ejec is the name of the measure column to sum and is also used as its alias; it becomes
        ' "mmes" when any of the registration, used-vehicle or sales checks (current or
        ' year-over-year) returns True.
        If is_Matricul("") = True Or is_Matr_aa() Or is_VO("") = True Or is_VO_aa() Or is_Ventas("") = True Or is_Ventas_aa() Then
            ejec = "mmes"
        End If

        ' These flags record that a channel or disaggregated-subchannel column has already been
        ' added, so the block after the loop and the CAN join block further down do not add it a
        ' second time.
        Dim noHaySubCanales As Boolean = False
        Dim noHayCanales As Boolean = False

        ' Each element is compared with its label including the single quotes, e.g. "'Bastidor'".
        ' Labels that match nothing here are ignored in this pass but may still be handled by the
        ' date pass below. Each branch appends the same expression to SelectM and GroupM, which
        ' keeps every non-aggregated column in the GROUP BY.
        For i = 0 To UBound(dimensiones)
            If dimensiones(i) = "'Homologación'" Then
                SelectM = SelectM & "homologacion,"
                GroupM = GroupM & "homologacion,"
            ElseIf dimensiones(i) = "'Tipo Vehículo'" Then
                SelectM = SelectM & "TIPO_VEHICULO,"
                GroupM = GroupM & "TIPO_VEHICULO,"
            ElseIf dimensiones(i) = "'Niv.Emisiones'" Then
                SelectM = SelectM & "ADIC1,"
                GroupM = GroupM & "ADIC1,"
            ElseIf dimensiones(i) = "'Bastidor'" Then
                SelectM = SelectM & "bastidor,"
                GroupM = GroupM & "bastidor,"
            ElseIf dimensiones(i) = "'Renting'" Then
                SelectM = SelectM & "can.renting,"
                GroupM = GroupM & "can.renting,"
            ElseIf dimensiones(i) = "'Canales'" Then
                ' When the user has a brand channel expression, it replaces can.canales. In
                ' forecast mode, rows dated after the user's data date keep can.canales and older
                ' rows use the brand expression. The CASE is repeated in GROUP BY because the
                ' select alias cannot be grouped on.
                If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    If isPrevisiones = True Then
                        SelectM = SelectM & "canales=CASE WHEN fecha > '" & dateUser.DateDataUserFormat2 & "' THEN can.canales ELSE " & UserInfo.CanalesMarca & " END,"
                        GroupM = GroupM & " CASE WHEN fecha > '" & dateUser.DateDataUserFormat2 & "' THEN can.canales ELSE " & UserInfo.CanalesMarca & " END,"
                    Else
                        SelectM = SelectM & UserInfo.CanalesMarca & " As canales,"
                        GroupM = GroupM & UserInfo.CanalesMarca & ","
                    End If
                Else
                    ' Only the plain can.canales column is guarded, so a second 'Canales' entry
                    ' does not add it twice.
                    If noHayCanales = False Then
                        SelectM = SelectM & "can.canales,"
                        GroupM = GroupM & "can.canales,"
                    End If
                End If
                ' Set whichever branch ran, so the CAN join block later does not append another
                ' channel column.
                noHayCanales = True
            ElseIf dimensiones(i) = "'Dsg SubCanales'" Then
                ' A per-company definition takes precedence: if a row exists for this company and
                ' field, its sqlSelect and sqlGroupBy text is appended unchanged and
                ' defSubcanalesEmpresa is set. These fragments are joined directly to the next
                ' ones, so they need the same trailing comma as the built-in columns. Quotes in
                ' the company name are doubled before it is embedded.
                Dim commandsql As String = "Select * from administracionOnline.dbo.usrDefSubcanalesEmpresa where empresa='" & Replace(UserInfo.Empresa, "'", "''") & "' and campo='Dsg SubCanales'"
                Dim dasDef As New DataSet
                dasDef = WebDs.MyReader(commandsql, True, "<password>", "Table", UserInfo.DataBase)
                If dasDef.Tables.Item("Table").Rows.Count > 0 Then
                    UserInfo.defSubcanalesEmpresa = True
                    SelectM = SelectM & dasDef.Tables.Item("Table").Rows(0).Item("sqlSelect").ToString()
                    GroupM = GroupM & dasDef.Tables.Item("Table").Rows(0).Item("sqlGroupBy").ToString()
                Else
                    SelectM = SelectM & "can.desgsubcanal,"
                    GroupM = GroupM & "can.desgsubcanal,"
                End If
                ' Tells the block after the loop that a disaggregated subchannel column is already
                ' present.
                noHaySubCanales = True
            ElseIf dimensiones(i) = "'SubCanales'" Then
                Dim commandsql As String = "Select * from administracionOnline.dbo.usrDefSubcanalesEmpresa where empresa='" & Replace(UserInfo.Empresa, "'", "''") & "' and campo='SubCanales'"
                Dim dasDef As New DataSet
                dasDef = WebDs.MyReader(commandsql, True, "<password>", "Table", UserInfo.DataBase)
                If dasDef.Tables.Item("Table").Rows.Count > 0 Then
                    UserInfo.defSubcanalesEmpresa = True
                    SelectM = SelectM & dasDef.Tables.Item("Table").Rows(0).Item("sqlSelect").ToString()
                    GroupM = GroupM & dasDef.Tables.Item("Table").Rows(0).Item("sqlGroupBy").ToString()
                Else
                    ' The IndexOf checks keep can.subcanal from appearing twice when both
                    ' 'SubCanales' and 'Agrp Subcanales' fall back to it.
                    If SelectM.IndexOf("can.subcanal") = -1 Then
                        SelectM = SelectM & "can.subcanal,"
                    End If
                    If GroupM.IndexOf("can.subcanal") = -1 Then
                        GroupM = GroupM & "can.subcanal,"
                    End If
                End If
            ElseIf dimensiones(i) = "'Tipo Matricula'" Then
                SelectM = SelectM & "clsmat,"
                GroupM = GroupM & "clsmat,"
            ElseIf dimensiones(i) = "'Actividad'" Or dimensiones(i) = "'Catalogado'" Then
                SelectM = SelectM & "pfpj,"
                GroupM = GroupM & "pfpj,"
            ElseIf dimensiones(i) = "'Servicio'" Then
                SelectM = SelectM & "servicio,"
                GroupM = GroupM & "servicio,"
            ElseIf dimensiones(i) = "'Edad Usado'" Then
                SelectM = SelectM & "edad_usado,"
                GroupM = GroupM & "edad_usado,"
            ElseIf dimensiones(i) = "'Edad VN'" Then
                SelectM = SelectM & "edad_vn,"
                GroupM = GroupM & "edad_vn,"
            ElseIf dimensiones(i) = "'Tr. Edad Usado'" Then
                ' Adds edad_usado only when is_edad_usado() returns False; otherwise this label
                ' adds nothing.
                If is_edad_usado() = False Then
                    SelectM = SelectM & "edad_usado,"
                    GroupM = GroupM & "edad_usado,"
                End If
            ElseIf dimensiones(i) = "'Tr. Edad VN'" Then
                If is_edad_vn() = False Then
                    SelectM = SelectM & "edad_vn,"
                    GroupM = GroupM & "edad_vn,"
                End If
            ElseIf dimensiones(i) = "'Agrupados Canales'" Then
                ' Skipped when is_canales_o_subcanales() is True. Otherwise it uses the brand
                ' expression or the unprefixed canales column.
                If is_canales_o_subcanales() = False Then
                    If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                        SelectM = SelectM & UserInfo.CanalesMarca & " as canales,"
                        GroupM = GroupM & UserInfo.CanalesMarca & ","
                    Else
                        SelectM = SelectM & "canales,"
                        GroupM = GroupM & "canales,"
                    End If
                End If
            ElseIf dimensiones(i) = "'Agrp Subcanales'" Then
                Dim commandsql3 As String = "Select * from administracionOnline.dbo.usrDefSubcanalesEmpresa where empresa='" & Replace(UserInfo.Empresa, "'", "''") & "' and campo='Agrp Subcanales'"
                Dim dasDef3 As New DataSet
                dasDef3 = WebDs.MyReader(commandsql3, True, "<password>", "Table", UserInfo.DataBase)
                If dasDef3.Tables.Item("Table").Rows.Count > 0 Then
                    UserInfo.defSubcanalesEmpresa = True
                    SelectM = SelectM & dasDef3.Tables.Item("Table").Rows(0).Item("sqlSelect").ToString()
                    GroupM = GroupM & dasDef3.Tables.Item("Table").Rows(0).Item("sqlGroupBy").ToString()
                Else
                    If SelectM.IndexOf("can.subcanal") = -1 Then
                        SelectM = SelectM & "can.subcanal,"
                    End If
                    If GroupM.IndexOf("can.subcanal") = -1 Then
                        GroupM = GroupM & "can.subcanal,"
                    End If
                End If
            ElseIf dimensiones(i) = "'Real/Prev.'" Then
                ' Labels each row 'Prev.' when its fecha is later than the user's data date and
                ' 'Real' otherwise. GROUP BY repeats the CASE expression rather than the alias.
                SelectM = SelectM & "'Real/Prev.'=CASE WHEN fecha > '" & dateUser.DateDataUserFormat2 & "' THEN 'Prev.' ELSE 'Real' END,"
                GroupM = GroupM & "CASE WHEN fecha > '" & dateUser.DateDataUserFormat2 & "' THEN 'Prev.' ELSE 'Real' END,"
            End If
        Next i

        ' When a subchannel filter is active but no disaggregated subchannel column was chosen,
        ' one is still added (company definition or can.desgsubcanal). This keeps the filtered
        ' subchannels apart in the result.
        If is_DsgSubCanales() = False And VarCanales.Var_SubCanales <> "" And noHaySubCanales = False Then
            Dim commandsql As String = "Select * from administracionOnline.dbo.usrDefSubcanalesEmpresa where empresa='" & Replace(UserInfo.Empresa, "'", "''") & "' and campo='Dsg SubCanales'"
            Dim dasDef As New DataSet
            dasDef = WebDs.MyReader(commandsql, True, "<password>", "Table", UserInfo.DataBase)
            If dasDef.Tables.Item("Table").Rows.Count > 0 Then
                UserInfo.defSubcanalesEmpresa = True
                SelectM = SelectM & dasDef.Tables.Item("Table").Rows(0).Item("sqlSelect").ToString()
                GroupM = GroupM & dasDef.Tables.Item("Table").Rows(0).Item("sqlGroupBy").ToString()
            Else
                SelectM = SelectM & "can.desgsubcanal,"
                GroupM = GroupM & "can.desgsubcanal,"
            End If
        End If

        GroupM = " group by PRICARID,idprov,nmuni,cpost," & GroupM
        ' With ejec = "mmes" and 'Homologación' chosen, SelectM becomes "Select sum(mmes) as
        ' mmes,homologacion,".
        SelectM = "Select sum(" & ejec & ") as " & ejec & "," & SelectM

        ' Each average below is weighted by the summed measure: sum(mmes*preciom)/sum(mmes). For
        ' rows (mmes 2, preciom 10) and (mmes 1, preciom 40) that gives (20+40)/3 = 20. A zero
        ' total yields 0 instead of dividing by zero, and a negative total matches no branch, so
        ' the CASE returns NULL.
        If is_PrecioMed() = True Or is_ValorEurosMed() = True Or is_Precio() = True Then
            SelectM = SelectM & " prx=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * preciom)/sum(" & ejec & ") end, "
        End If
        If is_PromocionMed() = True Or is_InvPromocMed() = True Or is_PrecioAjustado() = True Or is_ValorAjustado() = True Or is_Promocion() = True Then
            SelectM = SelectM & " pmx=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * promom)/sum(" & ejec & ") end, "
        End If
        ' Same weighting pattern, applied to emision; one shared Co2x column covers all the
        ' emission, consumption and expense indicators listed.
        If is_EmisionesMed() = True Or is_ConsumoMed() = True Or is_GastoMedioMed() = True Or is_ConsumoElectMed() Or is_GastoMedioElectMed() = True Or is_Emisiones() = True Then
            SelectM = SelectM & " Co2x=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * emision)/sum(" & ejec & ") end , "
        End If
        If is_EmisionesWLTPMed() = True Or is_EmisionesWLTP() Then
            SelectM = SelectM & " Co2WLTPx=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * ADIC2)/sum(" & ejec & ") end , "
        End If
        ' Efix and kmVOx (below) both average the vintrscom column with the same weighting.
        If is_EficienciaMed() Then
            SelectM = SelectM & " Efix=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * vintrscom)/sum(" & ejec & ") end , "
        End If
        If is_PrecioVODeclarado() = True Or is_PrecioVODeclarado() = True Then
            SelectM = SelectM & " prvodecldo=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * equipam)/sum(" & ejec & ") end, "
        End If
        If is_Km() Then
            SelectM = SelectM & " kmVOx=case when sum(" & ejec & ")=0 then 0 when sum(" & ejec & ")>0 then sum(" & ejec & " * vintrscom)/sum(" & ejec & ") end, "
        End If

        ' Adds the raw fecha when the average-expense indicator is on and no year/month dimension
        ' is chosen. The date pass later rewrites this "fecha," into the shifted form instead of
        ' adding a second one.
        If (((is_GastoMedioMed() Or is_ConsumoMed()) = True) AndAlso (is_GastoMedioMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año())) Then 'si estan estos indicadores metemos la fecha con año y mes
            SelectM = SelectM & "fecha,"
            GroupM = GroupM & "fecha,"
        End If

        If (((is_GastoMedioElectMed() Or is_ConsumoElectMed()) = True) AndAlso (is_GastoMedioElectMed() And Not is_AñoMes() And Not is_Mes() And Not is_Año())) Then 'si estan estos indicadores metemos la fecha con año y mes
            SelectM = SelectM & "fecha,"
            GroupM = GroupM & "fecha,"
        End If

        ' The territory columns go after the averages; matrix_s is the default source, and its
        ' name is kept in tableQuery for the placeholder substitution at the end.
        SelectM = SelectM & " PRICARID,idprov,nmuni,cpost,"
        FromM = " from matrix_s "
        UserInfo.tableQuery = "matrix_s"
        ' Year-over-year indicators read from matrix instead, which also supplies the summed mmesa
        ' column.
        If is_Matr_aa() Or is_VO_aa() Or is_Ventas_aa() Then
            SelectM = SelectM & "sum(mmesa) as mmesa,"
            FromM = " from matrix "
            UserInfo.tableQuery = "matrix"
        End If
        If is_Muestras() Then
            SelectM = SelectM & "sum(clsmat) as muestras,"
        End If

        ' Joins the channel table through a comma join; the matching conditions are added to
        ' WhereM further down, and the product value has its quotes doubled.
        If is_canales_o_subcanales() = True Or is_AgrupadoSubCanales() = True Then
            FromM = FromM & ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & Replace(UserInfo.Product, "'", "''") & "') CAN "
        End If
        If is_geoTipos() Then
            FromM = FromM & ",(select * from administracionOnline.dbo.GEOTIPOS) GEO "
        End If

        ' Used as flags: tempAñoMes marks that a year/month-type date column was added, and
        ' tempAñoMesAcumulado marks a finer or accumulated one. Checking them keeps fecha from
        ' being selected twice.
        tempAñoMes = 0
        tempAñoMesAcumulado = 0

        ' Copies the query's date range and year/month selections into module-level fields.
        FechaDesde.strString = VarConsultas.FechaDesde
        FechaHasta.strString = VarConsultas.FechaHasta
        selAñoDesde = VarConsultas.SelAñoDesde
        selAñoHasta = VarConsultas.SelAñoHasta
        selMesDesde = VarConsultas.SelMesDesde
        selMesHasta = VarConsultas.SelMesHasta

        ' Builds a period label from the start month and selMesHasta. "03" gives "Jan-Mar", or
        ' "Apr-Mar" when Japanese accumulation applies. A value outside "01"-"12" leaves just
        ' "Jan-" or "Apr-".
        Str_Acum = "Jan-"
        If (is_AcumuladoJapones(False) = True) Then
            Str_Acum = "Apr-"
        End If
        Select Case selMesHasta
            Case Is = "01"
                Str_Acum = Str_Acum & "Jan"
            Case Is = "02"
                Str_Acum = Str_Acum & "Feb"
            Case Is = "03"
                Str_Acum = Str_Acum & "Mar"
            Case Is = "04"
                Str_Acum = Str_Acum & "Apr"
            Case Is = "05"
                Str_Acum = Str_Acum & "May"
            Case Is = "06"
                Str_Acum = Str_Acum & "Jun"
            Case Is = "07"
                Str_Acum = Str_Acum & "Jul"
            Case Is = "08"
                Str_Acum = Str_Acum & "Aug"
            Case Is = "09"
                Str_Acum = Str_Acum & "Sep"
            Case Is = "10"
                Str_Acum = Str_Acum & "Oct"
            Case Is = "11"
                Str_Acum = Str_Acum & "Nov"
            Case Is = "12"
                Str_Acum = Str_Acum & "Dec"
        End Select

        ' Second pass over the same labels, adding only date-related columns.
        For i = 0 To UBound(dimensiones)

            Select Case dimensiones(i)
                Case "'Edad Usado'"
                    If tempAñoMes = 0 And tempAñoMesAcumulado = 0 Then
                        SelectM = SelectM & "fecha,"
                        GroupM = GroupM & "fecha,"
                        tempAñoMes = 1
                        tempAñoMesAcumulado = 1
                    End If
                ' DATEADD shifts fecha by five hours in the select list, aliased as fecha, while
                ' GROUP BY uses the raw fecha. This works because the shift maps each value to
                ' exactly one result.
                Case "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"
                    If tempAñoMesAcumulado = 0 Then
                        If (is_GastoMedioMed() Or is_GastoMedioElectMed()) And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then 'si estan estos indicadores metemos la fecha con año y mes
                            SelectM = SelectM.Replace("fecha,", "DATEADD (HH, 5,fecha)  as fecha,")
                        Else
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                        End If
                        tempAñoMesAcumulado = 1
                    End If
                Case "'Acumulado'", "'Acum. japonés'"
                    If tempAñoMes = 0 And tempAñoMesAcumulado = 0 Then
                        If (is_GastoMedioMed() Or is_GastoMedioElectMed()) And Not is_AñoMes() And Not is_Mes() And Not is_Año() Then 'si estan estos indicadores metemos la fecha con año y mes
                            SelectM = SelectM.Replace("fecha,", "DATEADD (HH, 5,fecha)  as fecha,")
                        Else
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                        End If

                        tempAñoMes = 1
                        tempAñoMesAcumulado = 1
                    End If
                ' All three labels add the same shifted column; tempAñoMes keeps it to one copy
                ' however many are chosen.
                Case "'Año'", "'Mes'", "'Año + Mes'"
                    Select Case dimensiones(i)
                        Case "'Año'"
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
                    ' Style 111 formats as yyyy/mm/dd, and VARCHAR(7) cuts it to yyyy/mm, so rows
                    ' group by calendar month.
                    SelectM = SelectM & "CONVERT(VARCHAR(7), DATEADD (HH, 5,fecha), 111) as AnioMes,"
                    GroupM = GroupM & "CONVERT(VARCHAR(7), DATEADD (HH, 5,fecha), 111),"
                Case "'01 / Mes / Año'"
                    ' Pads the year to four digits and the month to two (month 3 becomes "03"),
                    ' then appends "01" to give a yyyymm01 string.
                    SelectM = SelectM & "right('0000'+convert(varchar(4),year(fecha)),4) + right('00' + convert(varchar(2),month(fecha)),2) + '01' as AnioMes01,"
                    GroupM = GroupM & "right('0000'+convert(varchar(4),year(fecha)),4) + right('00' + convert(varchar(2),month(fecha)),2) + '01',"
                Case Else
                    ' Other labels that is_AlgunaDefinicionAño recognizes add the plain fecha,
                    ' once.
                    If is_AlgunaDefinicionAño(dimensiones(i)) = True Then
                        If tempAñoMes = 0 Then
                            SelectM = SelectM & "fecha,"
                            GroupM = GroupM & "fecha,"
                            tempAñoMes = 1
                        End If
                    End If
            End Select
        Next i
        '------------------------------------------- FINAL COMPONER SELECT
        '------------------------------------------- INICIAR COMPONER WHERE y GROUP BY
        ' si hay filtro en fecha se utiliza este
        WhereM = "where fecha between '" & VarConsultas.FechaDesde.Replace("-", "") & "' AND DATEADD (hh, 5,'" & VarConsultas.FechaHasta.Replace("-", "") & "') AND "
        ' WhereM begins with the date range with dashes removed, and its upper bound is shifted
        ' five hours. Outside forecast mode, rows after the user's data date are also excluded.
        ' Every condition ends in AND so the last one can be trimmed.
        If isPrevisiones = False Then
            'si no hay filtro en fecha se filtra al siguiente funcionamiento
            WhereM = WhereM & " fecha<=DATEADD (hh, 5,'" & dateUser.DateDataUserFormat2 & "') AND "
        End If

        ' The join conditions use the STR*TABLAMATRIX*STR placeholder because the table name may
        ' still change further down. If no channel column was added yet, one is added here.
        If is_canales_o_subcanales() = True Or is_AgrupadoSubCanales() = True Then
            WhereM = WhereM & " CAN.CANALES=STR*TABLAMATRIX*STR.CANALES AND CAN.DESGSUBCANAL=STR*TABLAMATRIX*STR.SUBCANAL AND CAN.RENTING =STR*TABLAMATRIX*STR.TIPO_DATO  " & " AND "
            If noHayCanales = False Then
                If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    SelectM = SelectM & UserInfo.CanalesMarca & " as canales,"
                    GroupM = GroupM & UserInfo.CanalesMarca & ","
                Else
                    If noHayCanales = False Then
                        SelectM = SelectM & "can.canales,"
                        GroupM = GroupM & "can.canales,"
                    End If
                End If
                noHayCanales = True
            End If
        End If
        ' Joins the geotypes table on EQUIPAM and adds its three levels to both lists.
        If is_geoTipos() Then
            SelectM = SelectM & "GEO.NIVEL1 as 'G.Nivel 1',GEO.NIVEL2 as 'G.Nivel 2',GEO.NIVEL3 as 'G.Nivel 3',"
            WhereM = WhereM & " GEO.GEOCOD=STR*TABLAMATRIX*STR.EQUIPAM" & " AND "
            GroupM = GroupM & " GEO.NIVEL1,GEO.NIVEL2,GEO.NIVEL3,"
        End If
        ' The substrings expect the date text with the day at positions 0-1, the month at 3-4 and
        ' the year at 6-9. They are rearranged into yyyymmdd for the lower bound.
        If is_Bastidor() Then
            Dim strFecha2 As String = GetDateBastidor()
            Dim FechaFinal As String = strFecha2.Substring(6, 4) & strFecha2.Substring(3, 2) & strFecha2.Substring(0, 2)
            WhereM = WhereM & " fecha>='" & FechaFinal & "' and "
        End If

        ' A territory filter is skipped when agrTerritorio names that same level. The lists are
        ' inserted as-is into IN (...), so they must already be valid SQL value lists.
        If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
            WhereM = WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
        End If

        If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia() = True) AndAlso VarTerritorio.Var_Provincia <> "" Then
            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
            WhereM = WhereM & VarConsultas.WhereM & " idprov in (" & VarTerritorio.Var_Provincia & ") and"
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

        ' The channel filter applies only when no brand channel expression is in use, matching the
        ' choice made for the channel column.
        If (UserInfo.UsarCanalesMarca = False Or UserInfo.CanalesMarca = "") AndAlso VarCanales.Var_Canales <> "" Then
            WhereM = WhereM & " can.canales in (" & VarCanales.Var_Canales & ") and"
        End If

        If VarCanales.Var_SubCanales <> "" Then
            WhereM = WhereM & " can.subcanal in (" & VarCanales.Var_SubCanales & ") and"
        End If
        If VarCanales.Var_TipoMatricula <> "" Then
            ' For this product value the tipo-matricula filter goes on edad_usado instead of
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
        ' ConstruirWhereEficiencia's text is appended last, so it must end with the same
        ' four-character "and" that is trimmed next.
        If VarEficiencia.Var_Eficiencia <> "" Then
            WhereM = WhereM & ConstruirWhereEficiencia()
        End If
        'eliminamos el último AND del WHERE
        If Len(WhereM) = 6 Then
            WhereM = ""
        Else
            ' Removes the last four characters: either "AND " from fragments ending that way or "
            ' and" from those ending ") and".
            WhereM = Microsoft.VisualBasic.Left(WhereM, Len(WhereM) - 4)
        End If
        ' Drops the trailing comma from both lists; GroupM always ends in one because of its
        ' prefix and the comma-ending fragments after it.
        SelectM = Microsoft.VisualBasic.Left(SelectM, Len(SelectM) - 1)
        GroupM = Microsoft.VisualBasic.Left(GroupM, Len(GroupM) - 1)

        ' SelectM now holds the complete statement, while the other outputs keep their parts.
        SelectM = SelectM & FromM & WhereM & GroupM
        ' With geography in play but no need for municipality or postcode, those columns are
        ' removed and a province-level table is used. Replace compares case-sensitively by
        ' default, so the upper-case placeholder is left for the last step.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If UserInfo.redes = False OrElse UserInfo.idRed = "0" OrElse ContieneDatosRed() = False Then
                If Not incluirMuniCp() Then
                    SelectM = Replace(SelectM, ",nmuni,cpost", "")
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
            ' Without geography all three territory columns are removed. " group by
            ' PRICARID,idprov,nmuni,cpost,homologacion" becomes " group by PRICARID,homologacion",
            ' and the matching _sm or _m table is used.
            SelectM = Replace(SelectM, ",idprov,nmuni,cpost", "")
            If InStr(1, SelectM, "matrix_s") <> 0 Then
                SelectM = Replace(SelectM, "matrix_s", "matrix_sm")
                UserInfo.tableQuery = "matrix_sm"
            Else
                SelectM = Replace(SelectM, "matrix", "matrix_m")
                UserInfo.tableQuery = "matrix_m"
            End If
        End If
        ' Done last so the join conditions name whichever table was finally chosen.
        SelectM = SelectM.Replace("STR*TABLAMATRIX*STR", UserInfo.tableQuery)
    End Sub

End Module
