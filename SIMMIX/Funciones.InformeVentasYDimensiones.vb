Partial Module Funciones

#Region "informe Independiente Ventas"

    ''' <summary>
    ''' Builds the pieces of the inner sales query over Asignacion_Ventas from the global date,
    ''' channel and territory filters. All four ByRef strings are overwritten. On return, SelectM
    ''' holds the full statement (select, from, where and group by) that PopulateRecordsetVentas
    ''' uses as the subquery M. Each filter is appended as a clause ending in " and", and the last
    ''' one is trimmed afterwards.
    ''' </summary>
    Private Sub ConstruirMVentas(ByRef SelectM As String, ByRef FromM As String, ByRef WhereM As String, ByRef GroupM As String)


        ' propio is turned into the text 'Si' or 'No'. The group by repeats the same CASE
        ' expression, because SQL Server requires non-aggregated select expressions to appear in
        ' the grouping.
        SelectM = "Select region_territ,zona_territ,conc_territ, pricarid,bastidor, region_venta,zona_venta,conc_venta, " &
                  "case propio when 0 then 'No' else 'Si' end as propio, " &
                  "id_prov_venta,prov_venta,nmuni_venta,cp_venta,fecha_venta,CANAL as canales,sum(mmes) as mmes, sum(mmesa) as mmesa "

        FromM = " from " + UserInfo.bbddVentas + ".dbo.Asignacion_Ventas "

        WhereM = ""

        ' Group By
        GroupM = " group by region_territ,zona_territ,conc_territ, pricarid,bastidor, region_venta,zona_venta,conc_venta, case propio when 0 then 'No' else 'Si' end, id_prov_venta,prov_venta,nmuni_venta,cp_venta,fecha_venta,canal "

        ' FechaFinMes is applied to the end date, giving the upper bound of the range. Both upper
        ' bounds below are moved five hours later with DATEADD.
        Dim cadena As String = FechaFinMes(VarConsultas.FechaHastaFormat)


        ' Sales must fall between the start date and the month-end bound, and also no later than
        ' the user's data date. The text ends in "AND " so that further clauses can be chained
        ' after it.
        WhereM = "where fecha_venta between '" + VarConsultas.FechaDesdeFormat2 + "' AND DATEADD (hh, 5,'" + cadena + "') AND  fecha_venta<=DATEADD (hh, 5,'" + dateUser.DateDataUserFormat2 + "') AND "

        'canales
        If UserInfo.UsarCanalesMarca = False Or UserInfo.CanalesMarca = "" Then
            ' The channel list is used only when brand channels are off or empty. Var_Canales is
            ' inserted as-is inside IN (...), so it must already be a comma-separated list of SQL
            ' literals.
            If VarCanales.Var_Canales <> "" Then
                WhereM = WhereM & " canal in (" & VarCanales.Var_Canales & ") and"
            End If
        End If

        'Geografia
        If VarTerritorio.Var_Provincia <> "" Then
            ' The province filter is skipped when the report groups by province (agrTerritorio
            ' "nprov"). The same pattern, with "nmuni" and "cpost", applies to municipality and
            ' postcode below.
            If agrTerritorio <> "nprov" Then
                ' id_prov_venta is zero-padded to two characters before comparing, so province 8
                ' becomes '08'. Var_Provincia must therefore hold quoted two-digit codes such as
                ' '08','28'.
                WhereM = WhereM & " RIGHT('00'+CONVERT(VARCHAR(2),id_prov_venta),2) in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If


        If agrTerritorio = vbNullString AndAlso (VarTerritorio.Var_Provincia = vbNullString And is_Geografia()) Then
            If VarTerritorio.Var_Provincia <> vbNullString Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                WhereM = WhereM & VarConsultas.WhereM & " id_prov_venta in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If

        If VarTerritorio.Var_Municipio <> "" Then
            If agrTerritorio <> "nmuni" Then
                WhereM = WhereM & " nmuni_venta in (" & VarTerritorio.Var_Municipio & ") and"
            End If
        End If

        If VarTerritorio.Var_Cp <> "" Then
            If agrTerritorio <> "cpost" Then
                WhereM = WhereM & " cp_venta in (" & VarTerritorio.Var_Cp & ") and"
            End If
        End If

        ' A WhereM of exactly six characters is cleared. Otherwise the last four characters are
        ' cut off: the final " and", or "AND " after the date range when no filter was added.
        If Len(WhereM) = 6 Then
            WhereM = ""
        Else
            WhereM = Left(WhereM, Len(WhereM) - 4)
        End If

        ' Both SELECT and GROUP BY were written with one trailing space, and this removes it
        ' before the four pieces are joined. SelectM then becomes the whole statement, while
        ' FromM, WhereM and GroupM keep their separate parts.
        SelectM = Left(SelectM, Len(SelectM) - 1)
        GroupM = Left(GroupM, Len(GroupM) - 1)

        SelectM = SelectM + FromM + WhereM + GroupM

    End Sub
    ''' <summary>
    ''' Builds the global sqlcubo for the standalone sales report. The order of calls is fixed:
    ''' ConstruirGVentas (outer select, where and group), then ConstruirMVentas (inner sales
    ''' subquery M), then ConstruirTVentas. Returns False if the outer part cannot be built or if
    ''' any step throws, and True once sqlcubo is set.
    ''' </summary>
    Public Function PopulateRecordsetVentas(ByVal informe As String) As Boolean

        Try
            ' --
            ' -- Declarar variables.
            ' --
            Dim FromM As String
            Dim WhereM As String
            Dim vwhere As String = ""
            ' Several values shared by these builders are module-level, not local: varGrupoMarca,
            ' SelectG, WhereG, GroupG, SelectM, GroupM, SelectT and sqlcubo. They are reset here
            ' so that nothing left from a previous report leaks into this one.
            varGrupoMarca = 0
            ' --
            ' -- Inicializar la variable que indica el estado de los valores.
            ' --
            PopulateRecordsetVentas = True

            SelectG = ""
            WhereG = ""
            GroupG = ""

            ' --
            ' -- Construir la sentencia Select para CUBO 
            ' --
            If ConstruirGVentas(SelectG, WhereG, GroupG) = False Then

                ' ConstruirGVentas returning False aborts the whole build, and sqlcubo is left as
                ' it was.
                PopulateRecordsetVentas = False

                Exit Function

            End If

            SelectM = ""
            FromM = ""
            WhereM = ""
            GroupM = ""

            ConstruirMVentas(SelectM, FromM, WhereM, GroupM)

            ' ---------------------------------------------TOTALES POR TERRITORIO ----------------------------------------------------------------------------
            SelectT = ""
            Dim FromT, WhereT, GroupT As String
            FromT = "" : WhereT = "" : GroupT = ""

            ConstruirTVentas(SelectT, FromT, WhereT, GroupT)

            ' The HAVING clause drops grouped rows where both the current total and the comparison
            ' total, sum(mmes) and sum(mmesa), are zero. A row with mmes 0 and mmesa 3 is kept.
            vwhere = " Having sum(mmes)<>0 or sum(mmesa)<>0 "

            SelectT = ""
            If SelectT = "" Then
                ' Two predicates that join a T table to M are removed from WhereG, because the
                ' query below joins only SEG_ID_SEGMENTACIONES, datos and M. The text must match
                ' exactly, including spacing, for Replace to remove it.
                WhereG = WhereG.Replace("and t.idprov=m.id_prov_venta", " ")
                WhereG = WhereG.Replace("and t.nmuni=m.nmuni_venta and t.cpost=m.cp_venta", " ")

                ' The outer query reads the subquery M under the alias M, so WhereG and GroupG
                ' must refer to its columns through "M." or "m.".
                sqlcubo = SelectG & " from SEG_ID_SEGMENTACIONES ,datos, (" & SelectM & ") M " & WhereG & GroupG & vwhere


            Else
                sqlcubo = SelectT & " "
                sqlcubo = sqlcubo & SelectG & " from SEG_ID_SEGMENTACIONES ,datos, (" & SelectM & ") M, #tempT T " & WhereG & GroupG & vwhere
            End If
        Catch ex As Exception
            ' The error is shown to the user and False is returned, so callers must check the
            ' result before using sqlcubo.
            MessageBox.Show("Error Generando Informe: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            PopulateRecordsetVentas = False
            Exit Function
        End Try

        PopulateRecordsetVentas = True

    End Function

#End Region

#Region "Dimensiones"

    ''' <summary>
    ''' Returns True, with dimDeneg set to the first denied dimension found in list order, if any
    ''' name in the fixed list appears on the vertical, horizontal or filter axis. Each name is
    ''' searched with its quotes by substring, and the loop stops at the first hit.
    ''' </summary>
    Public Function DimensionesDenegadas(ByRef dimDeneg As String) As Boolean
        DimensionesDenegadas = False
        Dim [dim] As Object
        dimDeneg = ""

        ' Split on commas gives quoted names such as 'Marca'. The line continuation joins
        ' "...'Cubicaje','" with "Versión'..." into one item. Some names repeat, which only causes
        ' a redundant check.
        [dim] = Split("'Marca','Modelo','Marca y Modelo','Marca Modelo BT','Marca / Modelo','Mar / Mod / Ver','Variante','Variante2','Cubicaje','" & _
                       "Versión','Año + Mes','Año / Mes','Trimestre + Mes','Año','Mes','Acumulado','Acum. japonés','Mes + Semana','Semana + Dia','Mes + Semana','Semana + Dia','Dia','01 / Mes / Año'", ",")

        For Each dimension As String In [dim]
            If InStr(1, VarCubo.VarCuboV, dimension) <> 0 Then
                DimensionesDenegadas = True
                dimDeneg = dimension
            End If
            If InStr(1, VarCubo.VarCuboH, dimension) <> 0 Then
                DimensionesDenegadas = True
                dimDeneg = dimension
            End If
            If InStr(1, VarCubo.VarCuboF, dimension) <> 0 Then
                DimensionesDenegadas = True
                dimDeneg = dimension
            End If
            ' If several axes contain the same name, dimDeneg gets the same value each time. The
            ' loop then exits, so later names in the list are never examined.
            If DimensionesDenegadas = True Then
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Works the other way round to DimensionesDenegadas: this is an allow list. Every selected
    ''' dimension on any axis must exactly equal one of the allowed quoted names. The first one that
    ''' does not is returned in dimDeneg, and the result is True.
    ''' </summary>
    Public Function DimensionesDenegadasPoblacion(ByRef dimDeneg As String) As Boolean
        DimensionesDenegadasPoblacion = False
        Dim [dim] As Object
        Dim dimension As String
        Dim permitir2 As Boolean
        dimDeneg = ""

        ' The allowed list includes the user's four network level names, wrapped in quotes here,
        ' so those levels are allowed whatever they are called.
        [dim] = Split("'Mercado','Segmento','SubSegmento','Marca','Modelo','Región','" & UserInfo.nivelesRed.Nivel1 & "','" & UserInfo.nivelesRed.Nivel2 & "','" & UserInfo.nivelesRed.Nivel3 & "','" & UserInfo.nivelesRed.Nivel4 & "','Provincia','Municipio','Cp'", ",")
        Dim cubo As Object
        ' The three axis strings are joined with commas and split into single items. An empty axis
        ' produces empty items, which are skipped below.
        cubo = Split(VarCubo.VarCuboV & "," & VarCubo.VarCuboH & "," & VarCubo.VarCuboF, ",")

        For Each cubov As String In cubo
            If cubov = "" Then Continue For
            permitir2 = True
            For Each dimension In [dim]
                ' The comparison is exact string equality. Items in the cube strings must
                ' therefore carry the same quotes and no extra spaces. For example, 'Marca' is
                ' allowed, but ' Marca' counts as denied.
                If cubov = dimension Then
                    permitir2 = False
                    Exit For
                End If
            Next
            If permitir2 = True Then
                DimensionesDenegadasPoblacion = True
                dimDeneg = cubov
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns True if any brand group defined for the current user appears on any axis. The loop
    ''' stops at the first group found.
    ''' </summary>
    Public Function DimensionesGruposMarcasDenegadas() As Boolean

        DimensionesGruposMarcasDenegadas = False

        Dim sql As String = ""
        ' The SQL wraps each NombreGrupo in single quotes (four quotes inside a T-SQL literal give
        ' one quote). The value returned is therefore 'Group', which matches the quoted form in
        ' the cube strings.
        sql = "SELECT ''''+NombreGrupo+'''' FROM administracionOnline.dbo.usrGruposmarcasOnline " &
            "WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and " &
            "PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and " &
            "Product='" & Replace(UserInfo.Product, "'", "''") & "' and " &
            "BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"
        Dim ds As New DataSet
        ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "PLACEHOLDER_KEY", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For h As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                If InStr(1, VarCubo.VarCuboV, ds.Tables("Table").Rows(h).Item(0).ToString) <> 0 Then
                    DimensionesGruposMarcasDenegadas = True
                End If
                If InStr(1, VarCubo.VarCuboH, ds.Tables("Table").Rows(h).Item(0).ToString) <> 0 Then
                    DimensionesGruposMarcasDenegadas = True
                End If
                If InStr(1, VarCubo.VarCuboF, ds.Tables("Table").Rows(h).Item(0).ToString) <> 0 Then
                    DimensionesGruposMarcasDenegadas = True
                End If
                If DimensionesGruposMarcasDenegadas = True Then
                    Exit For
                End If
            Next
        End If

    End Function

    Public Function hayFiltroGeografia() As Boolean

        ' Returns False only when every territory filter is empty. A region of "00" also counts as
        ' no region filter, so "" and "00" behave the same.
        If (VarTerritorio.Var_Region = "" Or VarTerritorio.Var_Region = "00") AndAlso VarTerritorio.Var_AManager = "" AndAlso VarTerritorio.Var_Zona = "" AndAlso VarTerritorio.Var_Concesion = "" _
                    AndAlso VarTerritorio.Var_PtosVenta = "" AndAlso VarTerritorio.Var_Provincia = "" AndAlso VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" Then

            hayFiltroGeografia = False

        Else
            hayFiltroGeografia = True
        End If

    End Function


    Private Function incluirMuniCp() As Boolean

        ' Returns False at once if any of the three axis strings is Nothing, because the Contains
        ' calls below would throw on Nothing.
        If VarCubo.VarCuboF Is Nothing OrElse VarCubo.VarCuboH Is Nothing OrElse VarCubo.VarCuboV Is Nothing Then
            incluirMuniCp = False
            Exit Function
        End If

        ' Returns True if a municipality or postcode filter is set, or if "Municipio" or "Cp"
        ' appears on any axis. Contains searches for unquoted substrings, so any dimension name
        ' containing "Cp" or "Municipio" counts, and the "Municipio-Cp" checks are already covered
        ' by "Municipio".
        incluirMuniCp = (VarTerritorio.Var_Municipio <> "" OrElse VarTerritorio.Var_Cp <> "") OrElse _
               (VarCubo.VarCuboF.Contains("Municipio")) OrElse _
               (VarCubo.VarCuboH.Contains("Municipio")) OrElse _
               (VarCubo.VarCuboV.Contains("Municipio")) OrElse _
               (VarCubo.VarCuboF.Contains("Municipio-Cp")) OrElse _
               (VarCubo.VarCuboH.Contains("Municipio-Cp")) OrElse _
               (VarCubo.VarCuboV.Contains("Municipio-Cp")) OrElse _
               (VarCubo.VarCuboF.Contains("Cp")) OrElse _
               (VarCubo.VarCuboH.Contains("Cp")) OrElse _
               (VarCubo.VarCuboV.Contains("Cp"))

    End Function

    Public Function isCanalesAndAgrupadoCanales() As Boolean

        ' Counts how many of the six (axis, name) pairs match, for 'Canales' and 'Agrupados
        ' Canales' on each of the three axes.
        Dim i As Integer = 0

        isCanalesAndAgrupadoCanales = False

        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Canales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Canales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Canales'") <> 0 Then
            i = i + 1
        End If

        ' Any count above one gives True. For example, 'Canales' on the vertical axis plus
        ' 'Agrupados Canales' on the filter axis gives 2. The same name on two axes, such as
        ' 'Canales' on both the vertical and horizontal axes, also gives 2 and returns True.
        If i > 1 Then
            isCanalesAndAgrupadoCanales = True
        End If

    End Function

    Public Function isCanalesAndAgrupadoSubCanales() As Boolean

        ' Uses the same counting rule as isCanalesAndAgrupadoCanales, with 'SubCanales' and 'Agrp
        ' Subcanales'. The result is True when more than one of the six (axis, name) checks
        ' matches.
        Dim i As Integer = 0

        isCanalesAndAgrupadoSubCanales = False

        If InStr(1, VarCubo.VarCuboV, "'SubCanales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboH, "'SubCanales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboF, "'SubCanales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") <> 0 Then
            i = i + 1
        End If

        If i > 1 Then
            isCanalesAndAgrupadoSubCanales = True
        End If

    End Function

    Public Function isBodyTypeAndAgrupadoBodyType() As Boolean

        ' Uses the same counting rule, with 'Body Type' and 'Agrupados Body Type'. The result is
        ' True when more than one of the six (axis, name) checks matches.
        Dim i As Integer = 0

        isBodyTypeAndAgrupadoBodyType = False

        If InStr(1, VarCubo.VarCuboV, "'Body Type'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboH, "'Body Type'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboF, "'Body Type'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Body Type'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Body Type'") <> 0 Then
            i = i + 1
        End If
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Body Type'") <> 0 Then
            i = i + 1
        End If

        If i > 1 Then
            isBodyTypeAndAgrupadoBodyType = True
        End If

    End Function

#End Region

    Public Function addColor(ByVal r1 As Integer, ByVal g1 As Integer, ByVal b1 As Integer, ByVal r2 As Integer, ByVal g2 As Integer, ByVal b2 As Integer) As Color
        ' Each channel is combined separately. Red is summed only if the sum stays within 255;
        ' otherwise r1 is kept unchanged. Green and blue are summed when they fit and averaged
        ' when they would overflow. For example, (200,100,50) plus (100,200,50) gives red 200,
        ' green CInt(300/2)=150 and blue 100.
        If (r1 + r2) <= 255 Then r1 = (r1 + r2)
        If (g1 + g2) <= 255 Then
            g1 = (g1 + g2)
        Else
            ' CInt rounds a .5 result to the nearest even number, so (255+0)/2=127.5 becomes 128.
            g1 = CInt((g1 + g2) / 2)
        End If
        If (b1 + b2) <= 255 Then
            b1 = (b1 + b2)
        Else
            b1 = CInt((b1 + b2) / 2)
        End If
        Return Color.FromArgb(r1, g1, b1)
    End Function

    Public Sub seleccionarMercadosUsuario(ByRef Lst As Control)

        ' The control is used late-bound through Object. It must expose UnselectAll, Items and
        ' SetSelected(index, Boolean), as a list box does.
        Dim lista As Object = Lst

        Try
            ' Errors from UnselectAll are swallowed, so a control without that method keeps its
            ' current selection and the method continues.
            lista.UnselectAll()
        Catch ex As Exception

        End Try

        ' Reads the user's saved options of type 'MERCADOS'. Each VALOR is the text of one item to
        ' select.
        Dim sql As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline " &
                            "WHERE  " &
                            "IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and " &
                            " PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and " &
                            " Product='" & Replace(UserInfo.Product, "'", "''") & "' and " &
                            " BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' and " &
                            " Tipo='MERCADOS'"

        Dim ds As New DataSet
        ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "PLACEHOLDER_KEY", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                ' For each stored value, the first list item whose ToString matches exactly is
                ' selected. Values with no matching item are ignored. Items that were not cleared
                ' above stay selected.
                For iLst As Object = 0 To lista.Items.Count - 1
                    If lista.Items(iLst).ToString = ds.Tables("Table").Rows(i).Item(0).ToString Then
                        lista.SetSelected(iLst, True)
                        Exit For
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Converts 1-based column numbers to spreadsheet letters. With fin = 0 it returns a single
    ''' column, such as "AB" for 28. Otherwise it returns a range, such as "A:AD" for 1 and 30. Only
    ''' two letters are produced, so the inputs are expected to stay between 1 and 702 ("ZZ").
    ''' </summary>
    Public Function ExcellRangeLetter(ini As Integer, fin As Integer) As String

        Dim iniT, iniX As Integer
        Dim finT, finX As Integer

        iniT = ini
        iniX = 0
        ' Each step past 26 removes 26 and moves the leading letter forward. For 28, iniT becomes
        ' 2 and iniX becomes 1, which gives "A" then "B". For exactly 26, the loop does not run
        ' and the result is "Z".
        While iniT > 26
            iniT = iniT - 26
            iniX = iniX + 1
        End While

        finT = fin : finX = 0
        While finT > 26
            finT = finT - 26
            finX = finX + 1
        End While

        ' fin = 0 means a single column with no colon. Each part is written with one letter when
        ' its prefix count is 0, and with two letters otherwise.
        If fin = 0 Then
            If iniX = 0 Then
                'si rango de una columna
                ExcellRangeLetter = Chr(64 + iniT)
            Else
                ExcellRangeLetter = Chr(64 + iniX) & Chr(64 + iniT)
            End If
        Else
            If iniX = 0 Then
                'si rango de una columna
                ExcellRangeLetter = Chr(64 + iniT) & ":"
            Else
                ExcellRangeLetter = Chr(64 + iniX) & Chr(64 + iniT) & ":"
            End If
            If finX = 0 Then
                'si rango de una columna
                ExcellRangeLetter &= Chr(64 + finT)
            Else
                ExcellRangeLetter &= Chr(64 + finX) & Chr(64 + finT)
            End If
        End If

    End Function

    'El siguiente método se usa para generar la conexión a la base de datos de la plataforma web
    Private Function GetConnectionString(Servidor As String, Basedatos As String, Usuario As String, Password As String) As String
        ' The format arguments are positional: server, user, password, database. Timeout=120 is
        ' read by SqlClient as a 120-second connection timeout.
        Return String.Format("Server={0};Uid={1}; Pwd={2}; Database={3};Timeout=120;",
                             Servidor, Usuario, Password, Basedatos)
    End Function


End Module
