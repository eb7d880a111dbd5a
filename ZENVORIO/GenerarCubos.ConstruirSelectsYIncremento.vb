' Builds SQL text for cube reports from module-level state and can run one aggregate query to find
' the latest data date. CASE expressions map each chosen product, brand group or territory value
' to itself and every other value to '{RESTO}'. The territory CASE is either inserted into a
' caller's SELECT or wrapped in a `#tempT` derived table. Boolean checks scan the selected V, H
' and F axis strings for quoted dimension names. PopulateRecordsetIncremento combines these pieces
' with SelectT, selectDim and groupDim into `sqlcubo`, so those values must be set before it runs.
Imports _SGF
Imports _SGF.PELRAVEL_Base
Imports _SGF.WebDs
Imports _SGF.Funciones
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports PELRAVEL_Runtime_UICubos.Funciones
Imports DevExpress.XtraPivotGrid
Imports System.Math

Partial Public Module GenerarCubos


    ''' <summary>
    ''' Returns `&lt;col&gt;=CASE WHEN &lt;col&gt;='v' THEN 'v' ... ELSE '{RESTO}' END,` for every
    ''' entry of agrListProducto. The trailing comma lets more select items follow. Single quotes
    ''' are doubled so values stay valid literals. For example, "Marca" with entries A and B'C gives
    ''' `marca=CASE WHEN marca='A' THEN 'A' WHEN marca='B''C' THEN 'B''C' ELSE '{RESTO}' END,`.
    ''' </summary>
    Public Function ConstruirSelectG(ByVal selT As String) As String

        Dim Select_G As String = ""
        Dim Cuerpo As String = ""
        Dim Else_G As String
        Dim Vector As String = ""
        Dim ip As Integer

        'Rellenamos las condiciones "ELSE" y "END"
        Select Case selT
            Case "Mercado"
                Vector = "mercado"
            Case "Segmento"
                Vector = "seg"
            Case "SubSegmento"
                Vector = "subseg"
            Case "Marca"
                Vector = "marca"
            Case "Modelo"
                Vector = "modelo"
            Case "Versión"
                Vector = "version"
        End Select

        Select_G = Vector + "=" + "CASE "
        Else_G = "ELSE '{RESTO}' END,"

        ' With an empty list (UBound -1) no WHEN is emitted, and every row falls into '{RESTO}'.
        For ip = 0 To UBound(agrListProducto)
            Cuerpo = Cuerpo & "WHEN " + Vector + "='" & Replace(CStr(agrListProducto(ip)), "'", "''") & "' THEN '" & Replace(CStr(agrListProducto(ip)), "'", "''") & "' "
        Next
        ConstruirSelectG = Select_G & Cuerpo & Else_G

    End Function
    ''' <summary>
    ''' Builds a brand CASE from the stored `Sel` fragments of one named brand group, filtered by
    ''' the current user, password, product and database. Unlike ConstruirSelectG, the result has no
    ''' trailing comma.
    ''' </summary>
    Public Function ConstruirGrupoMarca(ByVal grupo As String) As String

        Dim Select_G As String = ""
        Dim Else_G As String
        Dim Vector As String = ""
        Dim sqlstring As String

        'Rellenamos las condiciones "ELSE" y "END"
        sqlstring = "Select * from administracionOnline.dbo.usrGruposmarcasOnline WHERE NOMBREGRUPO=" & LiteralNombreGrupo(grupo) & " AND IDUSER='" & Replace(UserInfo.IdUser, "'", "''") & "' AND PASSUSER='" & Replace(UserInfo.PassUser, "'", "''") & "' and PRODUCT='" & Replace(UserInfo.Product, "'", "''") & "' and BBDD='" & Replace(UserInfo.DataBase, "'", "''") & "'"
        Dim dsgrupomarca As New DataSet
        Dim ig As Integer

        ' A returned row has a `Sel` column that is used as stored. Each double quote in it
        ' becomes a single quote so it reads as SQL literals. Fragments are joined with spaces in
        ' row order.
        dsgrupomarca = WebDs.MyReader(sqlstring, True, "Pd37Gs5h", "Table", UserInfo.DataBase)
        If dsgrupomarca.Tables("Table").Rows.Count > 0 Then
            For ig = 0 To dsgrupomarca.Tables("Table").Rows.Count - 1
                Vector = Vector & " " & Replace(CStr(dsgrupomarca.Tables("Table").Rows(ig)("Sel")), """", "'")
            Next

        End If

        ' When no rows match, the CASE holds only the ELSE branch, so every brand maps to
        ' '{RESTO}'.
        Vector = " marca=CASE " & Vector & " ELSE '{RESTO}' END "

        ConstruirGrupoMarca = Vector

    End Function

    ''' <summary>
    ''' Normalises a group name into one quoted SQL literal. Nothing becomes `''`. One pair of outer
    ''' quotes is stripped first, so "'G1'" and "G1" both give 'G1'.
    ''' DimensionesGruposMarcasDenegadas reads names already wrapped in quotes, which is why that
    ''' pair is removed.
    ''' </summary>
    Private Function LiteralNombreGrupo(ByVal grupo As String) As String
        Dim nombre As String = If(grupo, "").Trim()
        If nombre.Length >= 2 AndAlso nombre.StartsWith("'") AndAlso nombre.EndsWith("'") Then
            nombre = nombre.Substring(1, nombre.Length - 2)
        End If
        Return "'" & Replace(nombre, "'", "''") & "'"
    End Function
    ''' <summary>
    ''' Builds the territory CASE aliased `agtr` with a leading comma, so it appends after other
    ''' select items. The source column depends on whether the user has networks (`idRed`) and
    ''' whether ContieneDatosRed reports network data. Network-only levels such as zone and
    ''' concession are available only in the last branch.
    ''' </summary>
    Public Function ConstruirSelectT(ByVal selT As String) As String

        Dim Select_G As String = ""
        Dim Else_G As String
        Dim Vector As String = ""
        Dim ip, inst As Integer
        Dim Select_T As String
        Dim terr As String = ""

        'Si el usuario no tiene definidas redes

        Select_G = ", agtr=" + "CASE "
        Else_G = "ELSE '{RESTO}' END "

        ' An `idRed` of "0" and the no-network-data case use the same `terr` columns.
        If UserInfo.idRed = "0" Then
            Select Case agrTerritorio
                Case "nprov"
                    terr = "terr.provincia"
                Case "nmuni"
                    terr = "terr.nmuni"
                Case "cpost"
                    terr = "terr.cpost"
            End Select

            '--- si usuario tiene redes ---------------------  
        ElseIf ContieneDatosRed() = False Then
            Select Case agrTerritorio
                Case "nprov"
                    terr = "terr.provincia"
                Case "nmuni"
                    terr = "terr.nmuni"
                Case "cpost"
                    terr = "terr.cpost"
            End Select

        Else
            'Rellenamos las condiciones "ELSE" y "END"
            Select Case agrTerritorio
                Case "znombre"
                    terr = "zona.nombre"
                Case "cnombre"
                    terr = "concesion.nombre"
                Case "nprov"
                    terr = "provincia.provincia"
                Case "nmuni"
                    terr = "red.nmuni"
                Case "cpost"
                    terr = "red.cpost"
            End Select

        End If
        ' Each agrListTerritorio value becomes `WHEN terr='v' THEN 'v'`, with quotes doubled as in
        ' ConstruirSelectG.
        For ip = 0 To UBound(agrListTerritorio)
            Vector = Vector & "WHEN " + terr + "='" + Replace(agrListTerritorio(ip), "'", "''") & "' THEN '" & Replace(agrListTerritorio(ip), "'", "''") & "' "
        Next
        Select_T = Select_G & Vector & Else_G

        'Preguntamos si queremos las concesiones o cualquier otra cosa de la red de cada provincia
        If selT <> "" Then
            inst = InStr(1, selT, "FROM ((((Idr_idp_Redes idr_idp")
            ConstruirSelectT = Left(selT, inst - 1) & Select_T & Right(selT, Len(selT) - inst + 1)
        Else
            If UserInfo.idRed = "0" Then
                ' The default province table is enough only when no municipality or postal code
                ' filter is set and no axis asks for 'Municipio' or 'Cp'. Otherwise the municipal
                ' territory table is joined to the user's own provinces.
                If VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then

                    ' Each variant is a parenthesised `SELECT ... INTO #tempT ...` aliased `t`,
                    ' built piece by piece with spacing kept between the clauses.
                    ConstruirSelectT = "(Select IdProv,Provincia as nprov" & Select_T & " "
                    ConstruirSelectT = ConstruirSelectT & "into #tempT "
                    ConstruirSelectT = ConstruirSelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "

                    ConstruirSelectT = ConstruirSelectT & ") t "
                Else
                    ConstruirSelectT = "(Select p.IdProv,p.Provincia as nprov,terr.NMUNI,CPOST" & Select_T & " "
                    ConstruirSelectT = ConstruirSelectT & "into #tempT "
                    ConstruirSelectT = ConstruirSelectT & "from administracionOnline.dbo.territorio terr, administracionOnline.dbo.usrProvinciasOnline p "
                    ConstruirSelectT = ConstruirSelectT & "where terr.idprov = p.idprov "
                    ConstruirSelectT = ConstruirSelectT & "and IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' "
                    ConstruirSelectT = ConstruirSelectT & "and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' "
                    ConstruirSelectT = ConstruirSelectT & "and Product='" & Replace(UserInfo.Product, "'", "''") & "' "
                    ConstruirSelectT = ConstruirSelectT & "and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' "
                    ConstruirSelectT = ConstruirSelectT & ") t "
                End If
            Else
                ' For users with networks, desgloseProvincial values 1 and 3 use the default
                ' provinces. Any other value restricts to the user's stored provinces. CInt throws
                ' if the value is not numeric.
                If CInt(UserInfo.desgloseProvincial) = 1 Or CInt(UserInfo.desgloseProvincial) = 3 Then
                    ConstruirSelectT = "(Select idprov" & Select_T & " into #tempT from administracionOnline.dbo.ProvinciasDefaultOnline as provincia) t "
                Else
                    ConstruirSelectT = "(Select idprov" & Select_T & " into #tempT from administracionOnline.dbo.usrProvinciasOnline as provincia where provincia.IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and provincia.passUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and provincia.Bbdd='" & Replace(UserInfo.DataBase, "'", "''") & "' and provincia.Product='" & Replace(UserInfo.Product, "'", "''") & "') t "
                End If
            End If

        End If 'del if de que la selección de T sea vacía o no

    End Function

    ''' <summary>
    ''' Returns only the `, agtr=CASE ... END` fragment, with no SELECT to splice into and no temp
    ''' table. It adds region and point names to the network mapping used by ConstruirSelectT.
    ''' </summary>
    Public Function ConstruirAgrupado() As String

        Dim Select_G As String = ""
        Dim Else_G As String
        Dim Vector As String = ""
        Dim ip, inst As Integer
        Dim Select_T As String
        Dim terr As String = ""


        If UserInfo.idRed <> "0" Then
            If ContieneDatosRed() = True Then

                'Rellenamos las condiciones "ELSE" y "END"
                Select Case agrTerritorio
                    Case "rnombre"
                        terr = "region.nombre"
                    Case "znombre"
                        terr = "zona.nombre"
                    Case "cnombre"
                        terr = "concesion.nombre"
                    Case "pnombre"
                        terr = "puntos.nombre"
                    Case "nprov"
                        terr = "provincia.provincia"
                    Case "nmuni"
                        terr = "red.nmuni"
                    Case "cpost"
                        terr = "red.cpost"
                End Select
            Else
                Select Case agrTerritorio
                    Case "nprov"
                        terr = "terr.provincia"
                    Case "nmuni"
                        terr = "terr.nmuni"
                    Case "cpost"
                        terr = "terr.cpost"
                End Select
            End If
        Else
            Select Case agrTerritorio
                Case "nprov"
                    terr = "terr.provincia"
                Case "nmuni"
                    terr = "terr.nmuni"
                Case "cpost"
                    terr = "terr.cpost"
            End Select
        End If

        Select_G = ", agtr=" + "CASE "
        Else_G = "ELSE '{RESTO}' END "
        For ip = 0 To UBound(agrListTerritorio)
            Vector = Vector & "WHEN " + terr + "='" + Replace(agrListTerritorio(ip), "'", "''") & "' THEN '" & Replace(agrListTerritorio(ip), "'", "''") & "' "
        Next
        Select_T = Select_G & Vector & Else_G


        ConstruirAgrupado = Select_T

    End Function

    ''' <summary>
    ''' Counts matches of 'Canales' and 'Agrupados Canales' across the V, H and F axes. It returns
    ''' True when more than one hits, so the same name on two axes also counts. The surrounding
    ''' quotes in the search text keep 'Agrupados Canales' from matching the 'Canales' search.
    ''' </summary>
    Public Function isCanalesAndAgrupadoCanales() As Boolean
        Dim cb = 0
        isCanalesAndAgrupadoCanales = False
        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Canales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Canales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Canales'") <> 0 Then cb = cb + 1
        If cb > 1 Then
            isCanalesAndAgrupadoCanales = True
        End If
    End Function


    ''' <summary>
    ''' Same two-or-more count as isCanalesAndAgrupadoCanales, for 'SubCanales' and 'Agrp
    ''' Subcanales'. InStr here is case-sensitive under binary comparison.
    ''' </summary>
    Public Function isCanalesAndAgrupadoSubCanales() As Boolean
        Dim cb = 0
        isCanalesAndAgrupadoSubCanales = False
        If InStr(1, VarCubo.VarCuboV, "'SubCanales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboH, "'SubCanales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboF, "'SubCanales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") <> 0 Then cb = cb + 1
        If cb > 1 Then
            isCanalesAndAgrupadoSubCanales = True
        End If
    End Function


    ''' <summary>
    ''' Same two-or-more count for 'Body Type' and 'Agrupados Body Type' on the V, H and F axes.
    ''' </summary>
    Public Function isBodyTypeAndAgrupadoBodyType() As Boolean
        Dim cb = 0
        isBodyTypeAndAgrupadoBodyType = False
        If InStr(1, VarCubo.VarCuboV, "'Body Type'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboH, "'Body Type'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboF, "'Body Type'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Body Type'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Body Type'") <> 0 Then cb = cb + 1
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Body Type'") <> 0 Then cb = cb + 1
        If cb > 1 Then
            isBodyTypeAndAgrupadoBodyType = True
        End If
    End Function

    ''' <summary>
    ''' Reports whether any listed product or time dimension appears on the V, H or F axis. dimDeneg
    ''' is cleared first, so callers get an empty name when the result is False.
    ''' </summary>
    Public Function DimensionesDenegadas(ByRef dimDeneg As String) As Boolean
        DimensionesDenegadas = False
        dimDeneg = ""

        ' Items keep their quotes so whole names are matched. For example, 'Mes' does not match
        ' inside 'Año + Mes', because the quote before Mes is absent there.
        Dim a As Object = Split("'Marca','Modelo','Marca y Modelo','Marca / Modelo','Mar / Mod / Ver','Variante','Versión','Año + Mes','Año / Mes','Trimestre + Mes','Año','Mes','Acumulado','Mes + Semana','Semana + Dia','Mes + Semana','Semana + Dia','Dia'", ",")

        For Each item As String In a
            If InStr(1, VarCubo.VarCuboV, item) <> 0 Then
                DimensionesDenegadas = True
                dimDeneg = item
            End If
            If InStr(1, VarCubo.VarCuboH, item) <> 0 Then
                DimensionesDenegadas = True
                dimDeneg = item
            End If
            If InStr(1, VarCubo.VarCuboF, item) <> 0 Then
                DimensionesDenegadas = True
                dimDeneg = item
            End If

            ' Stops at the first list item found, so list order decides which name dimDeneg
            ' reports.
            If DimensionesDenegadas = True Then Exit For
        Next

    End Function

    ''' <summary>
    ''' Returns True when any of the user's brand-group names appears on the V, H or F axis.
    ''' </summary>
    Public Function DimensionesGruposMarcasDenegadas() As Boolean
        ' Consultamos si han visibilidad de datos con grupoMarcas en el producto o BD
        Dim SstringSQL = "SELECT ''''+NombreGrupo+'''' FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"
        Dim dsGruposMarcas As New DataSet

        Dim u As Integer

        Dim encontrado = False
        DimensionesGruposMarcasDenegadas = False
        dsGruposMarcas = WebDs.MyReader(SstringSQL, True, "Pd37Gs5h", "Table", UserInfo.DataBase)
        If dsGruposMarcas.Tables("Table").Rows.Count > 0 Then
            For u = 0 To dsGruposMarcas.Tables("Table").Rows.Count - 1
                If InStr(1, VarCubo.VarCuboV, dsGruposMarcas.Tables("Table").Rows(u).Item(0).ToString()) <> 0 Then encontrado = True
                If InStr(1, VarCubo.VarCuboH, dsGruposMarcas.Tables("Table").Rows(u).Item(0).ToString()) <> 0 Then encontrado = True
                If InStr(1, VarCubo.VarCuboF, dsGruposMarcas.Tables("Table").Rows(u).Item(0).ToString()) <> 0 Then encontrado = True
                If encontrado = True Then
                    DimensionesGruposMarcasDenegadas = True
                    Exit For
                End If
            Next
        End If
    End Function


    Private Function addColor(r1 As Integer, g1 As Integer, b1 As Integer, r2 As Integer, g2 As Integer, b2 As Integer) As Drawing.Color
        ' When a sum exceeds 255, that channel takes the average. For example,
        ' 200+100 gives 150. A half is rounded to even on conversion (301/2 gives 150), so results
        ' stay within 0..255 for inputs in that range.
        If (r1 + r2) <= 255 Then
            r1 = (r1 + r2)
        Else
            r1 = (r1 + r2) / 2
        End If

        If (g1 + g2) <= 255 Then
            g1 = (g1 + g2)
        Else
            g1 = (g1 + g2) / 2
        End If

        If (b1 + b2) <= 255 Then
            b1 = (b1 + b2)
        Else
            b1 = (b1 + b2) / 2
        End If

        Return Drawing.Color.FromArgb(r1, g1, b1)

    End Function
    ''' <summary>
    ''' Finds the latest month with MMES data and stores its range and the same month one year
    ''' earlier as yyyymmdd strings. It then assembles `sqlcubo`, which copies `datos` into
    ''' `#datosD`, runs `UserInfo.strUpdateModelos` and SelectT, then an outer aggregate over a
    ''' derived table `g`. That table is built from ConstruirSelectA's SQL, UNION ALL, and
    ''' ConstruirSelectB's SQL.
    ''' </summary>
    Public Function PopulateRecordsetIncremento() As Boolean

        Dim sentencia, sentencia2, sentencia3, sentencia4, selV, selH, selF, gselV, gselH As String
        Dim CamposA As Object
        Dim ds As New DataSet
        Dim Cp, Cp1 As Integer
        Dim FdIni_E, FdFin_E As String
        Dim FdIni_A, FdFin_A As String
        Dim total As Double
        Dim dia, ultimodia As DateTime
        Dim Yproy, Mproy As Integer
        Dim inic, fin As DateTime

        Dim inic_A, fin_A As DateTime

        Dim _MMES, _MMESA, _MATRAA, _CADENAM As String
        Dim _MMES_WHERE As String

        Try


            'Cargamos los fechas en 5 variables distintas en base a fecha máxima

            ds = WebDs.MyReader("SELECT Max(fecha) AS dia, Year(Max(fecha)) AS año, Month(Max(fecha)) AS mes " + "FROM matrix_asm m " + "WHERE MMES > 0 ", True, "Pd37Gs5h", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then

                dia = Convert.ToDateTime(ds.Tables("Table").Rows(0)("dia").ToString).ToShortDateString
                Yproy = Convert.ToInt32(ds.Tables("Table").Rows(0)("año").ToString)
                Mproy = Convert.ToInt32(ds.Tables("Table").Rows(0)("mes").ToString)

                ' The current range runs from day 1 of the latest month to the day before the next
                ' month's first day. Months and days are padded to two digits, so month 3 is
                ' written "03".
                inic = New Date(Yproy, Mproy, 1)
                fin = inic.AddMonths(1).AddDays(-1)
                strInicioActual = inic.Year.ToString() & inic.Month.ToString().PadLeft(2, "0") & inic.Day.ToString().PadLeft(2, "0")
                strFinActual = fin.Year.ToString() & fin.Month.ToString().PadLeft(2, "0") & fin.Day.ToString().PadLeft(2, "0")
                strDia = dia.Year.ToString() & dia.Month.ToString().PadLeft(2, "0") & dia.Day.ToString().PadLeft(2, "0")

                inic_A = inic.AddYears(-1)
                ' The end date is the last day of the same month in the prior year, so a leap
                ' February ends on the 29th.
                fin_A = inic_A.AddMonths(1).AddDays(-1)

                strInicioAnterior = inic_A.Year.ToString() & inic_A.Month.ToString().PadLeft(2, "0") & inic_A.Day.ToString().PadLeft(2, "0")
                strFinAnterior = fin_A.Year.ToString() & fin_A.Month.ToString().PadLeft(2, "0") & fin_A.Day.ToString().PadLeft(2, "0")

                ' Brand-group mode is reset for this report type.
                varGrupoMarca = 0

                PopulateRecordsetIncremento = True

                'EMPIEZA A CREARSE EL RECORDSET
                'Hay que comprobar que la variable vector no sobrepase los 4000 caracteres permitidos

                Dim sel As String = ""

                If VarCubo.VarCuboV <> "" Then sel = sel & VarCubo.VarCuboV & ","
                If VarCubo.VarCuboH <> "" Then sel = sel & VarCubo.VarCuboH & ","
                If VarCubo.VarCuboF <> "" Then sel = sel & VarCubo.VarCuboF & ","
                ' The axis lists are joined with commas, the final comma is dropped, and the
                ' result is split into one array of field names. ConstruirSelectA and
                ' ConstruirSelectB both use that array.
                If sel <> "" Then sel = Left(sel, Len(sel) - 1)
                CamposA = Split(sel, ",")

                sentencia = ""
                'La función Select_A devuelve, en términos generales, todos los campos seleccionados ordenados
                'en vector, horizonal y filtro
                If ConstruirSelectA(CamposA, sentencia) = False Then
                    PopulateRecordsetIncremento = False
                    Exit Function
                End If

                'El "Select_B" devuelve los datos de la fila de proyectado  que para estos cubos es cero
                'Por tanto no construye la última parte del "SELECT" necesaria en otros cubos

                sentencia2 = ""
                If ConstruirSelectB(CamposA, sentencia2) = False Then
                    PopulateRecordsetIncremento = False
                    Exit Function
                End If

                Dim ssent As String

                ' Incrto is mmes/matraa - 1. Multiplying by 1.0 avoids integer division. With mmes
                ' 120, matraa 100 and mmesa 50: Incrto is 0.2 and PROY is (1+0.2)*50 = 60. A zero
                ' matraa sum gives 0 for both instead of dividing by zero.
                ssent = "SELECT sum(mmes) as mmes,sum(mmesa) as mmesa,sum(matraa) as matraa,"
                ssent = ssent & "case sum(matraa) WHEN 0 THEN 0 else (sum(mmes)*1.0/sum(matraa))-1 end as Incrto,"
                ssent = ssent & "CASE sum(MATRAA) WHEN 0 THEN 0 ELSE (1+((sum(mmes)*1.0/sum(matraa))-1))*sum(mmesa) end as PROY"


                ' The outer query reads from derived table `g`, where columns carry no `m.` alias,
                ' so those prefixes are removed. A trailing comma is dropped before the list is
                ' appended.
                If selectDim.Length > 0 Then
                    selectDim = selectDim.Replace("m.", "")
                End If

                If selectDim.Length > 0 Then
                    If selectDim.LastIndexOf(",") = selectDim.Length - 1 Then
                        selectDim = selectDim.Substring(0, selectDim.Length - 1)
                    End If
                    ssent = ssent & "," & selectDim
                End If

                ' `agtr` is added to both SELECT and GROUP BY so the territory CASE column is kept
                ' and grouped.
                If agrTerritorio <> "" Then
                    ssent = ssent & ",agtr"
                End If
                ssent = ssent & " from ( "

                ' The closing parenthesis ends the derived table opened by `from ( `, so ssent and
                ' ssent2 must wrap the UNION ALL in that order.
                Dim ssent2 = ") g group by "
                If groupDim.Length > 0 Then
                    groupDim = groupDim.Replace("m.", "")
                End If
                If groupDim.Length > 0 Then
                    If groupDim.LastIndexOf(",") = groupDim.Length - 1 Then
                        groupDim = groupDim.Substring(0, groupDim.Length - 1)
                    End If
                    ssent2 = ssent2 & groupDim
                End If

                If agrTerritorio <> "" Then
                    ssent2 = ssent2 & ",agtr"
                End If

                Dim ssentT As String = "select * into #datosD from datos "
                ssentT = ssentT & UserInfo.strUpdateModelos
                sqlcubo = ssentT & SelectT & ssent & sentencia & " union all " & sentencia2 & ssent2
            End If 'del if de que al menos haya un registro
        Catch ex As Exception
            MessageBox.Show("Error Generando Informe: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            PopulateRecordsetIncremento = False
            Exit Function
        End Try

        ' Reached whenever no exception occurs, including when the date query returns no rows, so
        ' True does not by itself mean `sqlcubo` was rebuilt.
        PopulateRecordsetIncremento = True

    End Function

End Module
