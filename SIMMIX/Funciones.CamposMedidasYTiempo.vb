' Boolean checks that report whether a named field appears in the text held by VarCubo, found by
' searching for the field name, usually wrapped in single quotes. Most checks search VarCuboV,
' VarCuboH and VarCuboF together, while the rest search only VarCuboM. A few take an optional
' string or a flag that changes the text searched. Every result is computed fresh from the current
' VarCubo text, so these checks give meaningful answers only after VarCubo has been filled. The
' last function also queries the database for the user's dimensions and counts which of them
' appear in VarCuboH and VarCuboF.
Imports PELRAVEL_Base

Partial Module Funciones
    ''' <summary>
    ''' The result starts at False and can only be set to True, so the three checks work as an OR
    ''' across VarCuboV, VarCuboH and VarCuboF. An empty or Nothing string gives InStr 0, which
    ''' counts as no match.
    ''' </summary>
    Public Function is_PrecioDesc() As Boolean
        is_PrecioDesc = False

        ' The single quotes make this match only the exact quoted name, not a longer name that
        ' happens to contain these words inside its own quotes.
        If InStr(1, VarCubo.VarCuboV, "'Precio descuento'") <> 0 Then
            is_PrecioDesc = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Precio descuento'") <> 0 Then
            is_PrecioDesc = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Precio descuento'") <> 0 Then
            is_PrecioDesc = True
        End If
    End Function

    ''' <summary>
    ''' This check searches only VarCuboM, unlike the three-string checks such as is_PrecioDesc.
    ''' </summary>
    Public Function is_InvPromocMed() As Boolean
        is_InvPromocMed = False

        If InStr(1, VarCubo.VarCuboM, "'Inv. Promocional'") <> 0 Then
            is_InvPromocMed = True
        End If
    End Function

    Public Function is_PromocionMed() As Boolean
        is_PromocionMed = False

        If InStr(1, VarCubo.VarCuboM, "'Promoción'") <> 0 Then
            is_PromocionMed = True
        End If
    End Function

    ''' <summary>
    ''' The quoted text ends right after Emisiones, so a field listed only as 'Emisiones WLTP' does
    ''' not make this True. is_EmisionesWLTP checks for that name separately.
    ''' </summary>
    Public Function is_Emisiones() As Boolean
        is_Emisiones = False

        If InStr(1, VarCubo.VarCuboV, "'Emisiones'") <> 0 Then
            is_Emisiones = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Emisiones'") <> 0 Then
            is_Emisiones = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Emisiones'") <> 0 Then
            is_Emisiones = True
        End If
    End Function

    Public Function is_EmisionesWLTP() As Boolean
        is_EmisionesWLTP = False

        If InStr(1, VarCubo.VarCuboV, "'Emisiones WLTP'") <> 0 Then
            is_EmisionesWLTP = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Emisiones WLTP'") <> 0 Then
            is_EmisionesWLTP = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Emisiones WLTP'") <> 0 Then
            is_EmisionesWLTP = True
        End If
    End Function

    Public Function is_PrecioAjustado() As Boolean
        is_PrecioAjustado = False

        ' The adjusted and declared price and value checks each look for a different quoted name,
        ' so any combination of them can be True at the same time.
        If InStr(1, VarCubo.VarCuboM, "'Pr.VO.Ajdo.'") <> 0 Then
            is_PrecioAjustado = True
        End If
    End Function

    Public Function is_ValorAjustado() As Boolean
        is_ValorAjustado = False

        If InStr(1, VarCubo.VarCuboM, "'Valor € Ajdo.'") <> 0 Then
            is_ValorAjustado = True
        End If
    End Function

    Public Function is_PrecioVODeclarado() As Boolean
        is_PrecioVODeclarado = False

        If InStr(1, VarCubo.VarCuboM, "'Pr.VO.Dcldo.'") <> 0 Then
            is_PrecioVODeclarado = True
        End If
    End Function

    Public Function is_ValorDeclarado() As Boolean
        is_ValorDeclarado = False

        If InStr(1, VarCubo.VarCuboM, "'Valor € Dcldo.'") <> 0 Then
            is_ValorDeclarado = True
        End If
    End Function

    Public Function is_Km() As Boolean
        is_Km = False

        If InStr(1, VarCubo.VarCuboM, "'Km.'") <> 0 Then
            is_Km = True
        End If
    End Function

    ''' <summary>
    ''' Because the quoted text is 'Co2', a VarCuboM that holds only 'Co2 WLTP' leaves this False
    ''' and makes is_EmisionesWLTPMed True.
    ''' </summary>
    Public Function is_EmisionesMed() As Boolean
        is_EmisionesMed = False

        If InStr(1, VarCubo.VarCuboM, "'Co2'") <> 0 Then
            is_EmisionesMed = True
        End If
    End Function

    Public Function is_EmisionesWLTPMed() As Boolean
        is_EmisionesWLTPMed = False

        If InStr(1, VarCubo.VarCuboM, "'Co2 WLTP'") <> 0 Then
            is_EmisionesWLTPMed = True
        End If
    End Function

    ''' <summary>
    ''' Either of the two quoted names is enough. The second test can only raise the result, so the
    ''' order of the two tests does not change the outcome.
    ''' </summary>
    Public Function is_EficienciaMed() As Boolean
        is_EficienciaMed = False

        If InStr(1, VarCubo.VarCuboM, "'Cl.IDAE'") <> 0 Then
            is_EficienciaMed = True
        End If

        If InStr(1, VarCubo.VarCuboM, "'Coefic.IDAE'") <> 0 Then
            is_EficienciaMed = True
        End If
    End Function

    Public Function is_AgrupadoCanales() As Boolean
        is_AgrupadoCanales = False

        If InStr(1, VarCubo.VarCuboV, "'Agrupados Canales'") <> 0 Then
            is_AgrupadoCanales = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Agrupados Canales'") <> 0 Then
            is_AgrupadoCanales = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Agrupados Canales'") <> 0 Then
            is_AgrupadoCanales = True
        End If
    End Function

    Public Function is_AgrupadoSubCanales() As Boolean
        is_AgrupadoSubCanales = False

        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") <> 0 Then
            is_AgrupadoSubCanales = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") <> 0 Then
            is_AgrupadoSubCanales = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") <> 0 Then
            is_AgrupadoSubCanales = True
        End If
    End Function

    Public Function is_DsgSubCanales() As Boolean
        is_DsgSubCanales = False

        If InStr(1, VarCubo.VarCuboV, "'Dsg SubCanales'") <> 0 Then
            is_DsgSubCanales = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Dsg SubCanales'") <> 0 Then
            is_DsgSubCanales = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Dsg SubCanales'") <> 0 Then
            is_DsgSubCanales = True
        End If
    End Function

    Public Function is_AgrupadoBodyType() As Boolean
        is_AgrupadoBodyType = False

        If InStr(1, VarCubo.VarCuboV, "'Agrupados Body Type'") <> 0 Then
            is_AgrupadoBodyType = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Agrupados Body Type'") <> 0 Then
            is_AgrupadoBodyType = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Agrupados Body Type'") <> 0 Then
            is_AgrupadoBodyType = True
        End If
    End Function

    Public Function is_Bastidor() As Boolean
        is_Bastidor = False

        If InStr(1, VarCubo.VarCuboV, "'Bastidor'") <> 0 Then
            is_Bastidor = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Bastidor'") <> 0 Then
            is_Bastidor = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Bastidor'") <> 0 Then
            is_Bastidor = True
        End If
    End Function

    Public Function is_GastoMedioMed() As Boolean
        is_GastoMedioMed = False

        ' This search text has no quotes, so any occurrence counts, including the one inside Gasto
        ' medio Elect. A VarCuboM that lists only the electric field therefore makes both this
        ' check and is_GastoMedioElectMed return True.
        If InStr(1, VarCubo.VarCuboM, "Gasto medio") <> 0 Then
            is_GastoMedioMed = True
        End If
    End Function

    Public Function is_GastoMedioElectMed() As Boolean
        is_GastoMedioElectMed = False

        If InStr(1, VarCubo.VarCuboM, "Gasto medio Elect.") <> 0 Then
            is_GastoMedioElectMed = True
        End If
    End Function

    Public Function is_Fuel() As Boolean
        is_Fuel = False

        If InStr(1, VarCubo.VarCuboV, "'Fuel'") <> 0 Then
            is_Fuel = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Fuel'") <> 0 Then
            is_Fuel = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Fuel'") <> 0 Then
            is_Fuel = True
        End If
    End Function

    Public Function is_ConsumoMed() As Boolean
        is_ConsumoMed = False

        ' This name is quoted, unlike the Gasto medio check, so a VarCuboM that holds only
        ' 'Consumo Elect.' leaves this False.
        If InStr(1, VarCubo.VarCuboM, "'Consumo'") <> 0 Then
            is_ConsumoMed = True
        End If
    End Function

    Public Function is_ConsumoElectMed() As Boolean
        is_ConsumoElectMed = False

        If InStr(1, VarCubo.VarCuboM, "'Consumo Elect.'") <> 0 Then
            is_ConsumoElectMed = True
        End If
    End Function

    Public Function is_Matricul(Optional ByRef var As String = "") As Boolean
        ' When var is omitted or empty, the check falls back to VarCuboM. Because var is ByRef, a
        ' caller that passes its own empty String variable gets that variable overwritten with the
        ' VarCuboM text.
        If var = "" Then var = VarCubo.VarCuboM
        is_Matricul = False
        If InStr(1, var, "'Matricul.'") <> 0 Then
            is_Matricul = True
        End If
    End Function

    ''' <summary>
    ''' The _aa checks take no argument and always read VarCuboM. Each looks for its own quoted
    ''' name, so they do not overlap with is_Matricul, is_VO, is_Bajas or is_Ventas.
    ''' </summary>
    Public Function is_Matr_aa() As Boolean
        is_Matr_aa = False

        If InStr(1, VarCubo.VarCuboM, "'Matr. aa.'") <> 0 Then
            is_Matr_aa = True
        End If
    End Function

    Public Function is_Muestras() As Boolean
        is_Muestras = False

        If InStr(1, VarCubo.VarCuboM, "'Muestras'") <> 0 Then
            is_Muestras = True
        End If
    End Function

    Public Function is_VO(Optional ByRef var As String = "") As Boolean
        ' This uses the same empty-argument fallback and the same ByRef write-back as is_Matricul.
        If var = "" Then var = VarCubo.VarCuboM
        is_VO = False
        If InStr(1, var, "'VO mes'") <> 0 Then
            is_VO = True
        End If
    End Function

    Public Function is_VO_aa() As Boolean
        is_VO_aa = False

        If InStr(1, VarCubo.VarCuboM, "'VO aa.'") <> 0 Then
            is_VO_aa = True
        End If
    End Function

    Public Function is_Bajas(Optional ByRef var As String = "") As Boolean
        ' This uses the same empty-argument fallback and the same ByRef write-back as is_Matricul.
        If var = "" Then var = VarCubo.VarCuboM
        is_Bajas = False
        If InStr(1, var, "'Bajas mes'") <> 0 Then
            is_Bajas = True
        End If
    End Function

    Public Function is_Bajas_aa() As Boolean
        is_Bajas_aa = False

        If InStr(1, VarCubo.VarCuboM, "'Bajas aa.'") <> 0 Then
            is_Bajas_aa = True
        End If
    End Function

    Public Function is_Ventas(Optional ByRef var As String = "") As Boolean
        ' This uses the same empty-argument fallback and the same ByRef write-back as is_Matricul.
        If var = "" Then var = VarCubo.VarCuboM
        is_Ventas = False
        If InStr(1, var, "'Ventas'") <> 0 Then
            is_Ventas = True
        End If
    End Function

    Public Function is_Ventas_aa() As Boolean
        is_Ventas_aa = False

        ' The name searched is 'Vtas. aa.', not 'Ventas', so a field matched by this check never
        ' also makes is_Ventas True.
        If InStr(1, VarCubo.VarCuboM, "'Vtas. aa.'") <> 0 Then
            is_Ventas_aa = True
        End If
    End Function

    Public Function is_AñoMes() As Boolean
        is_AñoMes = False

        If InStr(1, VarCubo.VarCuboV, "'Año + Mes'") <> 0 Then
            is_AñoMes = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Año + Mes'") <> 0 Then
            is_AñoMes = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Año + Mes'") <> 0 Then
            is_AñoMes = True
        End If
    End Function

    ''' <summary>
    ''' 'Año', 'Mes', 'Año + Mes' and 'Año / Mes' are distinct quoted names. For example, if
    ''' VarCuboV holds only 'Año + Mes', is_AñoMes is True while is_Año and is_Mes stay False,
    ''' because neither 'Año' nor 'Mes' with a quote on both sides appears inside it.
    ''' </summary>
    Public Function is_Año() As Boolean
        is_Año = False

        If InStr(1, VarCubo.VarCuboV, "'Año'") <> 0 Then
            is_Año = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Año'") <> 0 Then
            is_Año = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Año'") <> 0 Then
            is_Año = True
        End If
    End Function

    Public Function is_Mes() As Boolean
        is_Mes = False

        If InStr(1, VarCubo.VarCuboV, "'Mes'") <> 0 Then
            is_Mes = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Mes'") <> 0 Then
            is_Mes = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Mes'") <> 0 Then
            is_Mes = True
        End If
    End Function

    Public Function is_concatAñoMes() As Boolean
        is_concatAñoMes = False

        If InStr(1, VarCubo.VarCuboV, "'Año / Mes'") <> 0 Then
            is_concatAñoMes = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Año / Mes'") <> 0 Then
            is_concatAñoMes = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Año / Mes'") <> 0 Then
            is_concatAñoMes = True
        End If
    End Function

    Public Function is_Acumulado(Optional ByVal sinComillas As Boolean = False) As Boolean
        Dim str As String
        ' Setting sinComillas to True drops the surrounding quotes, so the word also matches
        ' inside a longer name. With the default False, only the exact quoted field matches. For
        ' example, a hypothetical VarCuboH holding 'Acumulado X' gives True only when sinComillas
        ' is True.
        If sinComillas = True Then
            str = "Acumulado"
        Else
            str = "'Acumulado'"
        End If
        is_Acumulado = False

        If InStr(1, VarCubo.VarCuboV, str) <> 0 Then
            is_Acumulado = True
        End If

        If InStr(1, VarCubo.VarCuboH, str) <> 0 Then
            is_Acumulado = True
        End If

        If InStr(1, VarCubo.VarCuboF, str) <> 0 Then
            is_Acumulado = True
        End If
    End Function

    Public Function is_AcumuladoJapones(Optional ByVal sinComillas As Boolean = False) As Boolean
        Dim str As String
        ' This flag works the same way as in is_Acumulado, applied to the Acum. japonés name.
        If sinComillas = True Then
            str = "Acum. japonés"
        Else
            str = "'Acum. japonés'"
        End If
        is_AcumuladoJapones = False

        If InStr(1, VarCubo.VarCuboV, str) <> 0 Then
            is_AcumuladoJapones = True
        End If

        If InStr(1, VarCubo.VarCuboH, str) <> 0 Then
            is_AcumuladoJapones = True
        End If

        If InStr(1, VarCubo.VarCuboF, str) <> 0 Then
            is_AcumuladoJapones = True
        End If
    End Function

    Public Function is_Marca() As Boolean
        is_Marca = False

        If InStr(1, VarCubo.VarCuboV, "'Marca'") <> 0 Then
            is_Marca = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Marca'") <> 0 Then
            is_Marca = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Marca'") <> 0 Then
            is_Marca = True
        End If
    End Function

    Public Function is_TipoMatricula() As Boolean
        is_TipoMatricula = False

        If InStr(1, VarCubo.VarCuboV, "'Tipo Matricula'") <> 0 Then
            is_TipoMatricula = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Tipo Matricula'") <> 0 Then
            is_TipoMatricula = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Tipo Matricula'") <> 0 Then
            is_TipoMatricula = True
        End If
    End Function

    Public Function is_Actividad() As Boolean
        is_Actividad = False

        If InStr(1, VarCubo.VarCuboV, "'Actividad'") <> 0 Then
            is_Actividad = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Actividad'") <> 0 Then
            is_Actividad = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Actividad'") <> 0 Then
            is_Actividad = True
        End If
    End Function

    Public Function is_Servicio() As Boolean
        is_Servicio = False

        If InStr(1, VarCubo.VarCuboV, "'Servicio'") <> 0 Then
            is_Servicio = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Servicio'") <> 0 Then
            is_Servicio = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Servicio'") <> 0 Then
            is_Servicio = True
        End If
    End Function

    Public Function is_edad_usado() As Boolean
        is_edad_usado = False

        If InStr(1, VarCubo.VarCuboV, "'Edad Usado'") <> 0 Then
            is_edad_usado = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Edad Usado'") <> 0 Then
            is_edad_usado = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Edad Usado'") <> 0 Then
            is_edad_usado = True
        End If
    End Function

    Public Function is_edad_vn() As Boolean
        is_edad_vn = False

        If InStr(1, VarCubo.VarCuboV, "'Edad VN'") <> 0 Then
            is_edad_vn = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Edad VN'") <> 0 Then
            is_edad_vn = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Edad VN'") <> 0 Then
            is_edad_vn = True
        End If
    End Function

    ''' <summary>
    ''' The quoted 'Canales' does not match inside 'Agrupados Canales' or 'Dsg SubCanales', because
    ''' a space or a letter, not a quote, comes before Canales there. Those two names are tested by
    ''' is_AgrupadoCanales and is_DsgSubCanales.
    ''' </summary>
    Public Function is_canales() As Boolean
        is_canales = False

        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then
            is_canales = True
        End If

        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then
            is_canales = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then
            is_canales = True
        End If
    End Function

    Public Function is_GeoNivel1() As Boolean
        is_GeoNivel1 = False

        ' This search text has no quotes, so any text containing G.Nivel 1 counts, whether or not
        ' quotes surround it.
        If InStr(1, VarCubo.VarCuboV, "G.Nivel 1") <> 0 Then
            is_GeoNivel1 = True
        End If

        If InStr(1, VarCubo.VarCuboH, "G.Nivel 1") <> 0 Then
            is_GeoNivel1 = True
        End If

        If InStr(1, VarCubo.VarCuboF, "G.Nivel 1") <> 0 Then
            is_GeoNivel1 = True
        End If
    End Function

    'Devuelve true si hay geotipo en filas, columnas o filtros
    Public Function is_geoTipos() As Boolean
        ' The function makes nine unquoted checks, covering three levels in each of three strings.
        ' Any single hit is enough, and none of the later checks resets the result.
        is_geoTipos = False

        If InStr(1, VarCubo.VarCuboV, "G.Nivel 1") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboV, "G.Nivel 2") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboV, "G.Nivel 3") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboH, "G.Nivel 1") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboH, "G.Nivel 2") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboH, "G.Nivel 3") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboF, "G.Nivel 1") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboF, "G.Nivel 2") <> 0 Then
            is_geoTipos = True
        End If

        If InStr(1, VarCubo.VarCuboF, "G.Nivel 3") <> 0 Then
            is_geoTipos = True
        End If
    End Function

    Public Function is_CuboPoblacion() As Boolean
        is_CuboPoblacion = False

        ' This search text is unquoted and short, so any VarCuboM text containing the letters Pob
        ' anywhere makes this True.
        If InStr(1, VarCubo.VarCuboM, "Pob") <> 0 Then
            is_CuboPoblacion = True
        End If
    End Function

    ''' <summary>
    ''' The function returns True only when the dimensions that appear in VarCuboH or VarCuboF
    ''' include nothing outside the Producto and Geotipos groups, and at most one from those two
    ''' groups.
    ''' </summary>
    Public Function isProductoGeotiposHorizontalFiltros_solo1() As Boolean
        isProductoGeotiposHorizontalFiltros_solo1 = False
        ' The query joins the user's group assignments to the dimension and group tables. It
        ' filters by the current user, password, product and database, keeps rows with DoM=0 and a
        ' VERSION no higher than the running SIMMIX version, and excludes G.Nivel 2, G.Nivel 3 and
        ' Habitat. The user fields have their single quotes doubled so they stay inside the SQL
        ' string literals.
        Dim Sql As String = "SELECT d.iddimmed,g.Grupo, d.DimMed FROM administracionOnline.dbo.usrGrpdimsmedsOnline u,administracionOnline.dbo.dimsmeds d,administracionOnline.dbo.gruposdims g " & _
                            " WHERE u.dom = d.dom And g.DoM = d.DoM And g.IdGrp = u.IdGrp And g.IdGrp = u.IdGrp And u.iddimmed = d.iddimmed And d.producto = u.product AND u.iduser='" + Replace(UserInfo.IdUser, "'", "''") + "' AND u.passuser='" + Replace(UserInfo.PassUser, "'", "''") + "' AND u.product='" + Replace(UserInfo.Product, "'", "''") + "' AND u.bbdd='" + Replace(UserInfo.DataBase, "'", "''") + "' AND d.DoM=0 AND d.DimMed not in ('G.Nivel 2','G.Nivel 3','Habitat') AND VERSION<='" & SIMMIX.frmPass_new.versionSIMMIX & "' "
        Dim ds As New DataSet
        ' The rows come back in a table named Table. Columns follow the SELECT order, so Item(1)
        ' below is Grupo and Item(2) is DimMed.
        ds = WebDs.MyReader(Sql, True, "<SERVICE_KEY>", "Table", UserInfo.DataBase)
        Dim cuenta As Integer = 0
        ' If the query returns no rows, the function keeps its initial False.
        If ds.Tables("Table").Rows.Count > 0 Then
            For f As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                ' Only VarCuboH and VarCuboF are searched, joined with a comma, and VarCuboV is
                ' ignored. DimMed is wrapped in quotes so that only the exact quoted dimension
                ' name matches.
                If InStr(1, VarCubo.VarCuboH & "," & VarCubo.VarCuboF, "'" & ds.Tables("Table").Rows(f).Item(2).ToString & "'") <> 0 Then
                    If ds.Tables("Table").Rows(f).Item(1).ToString = "Producto" Or ds.Tables("Table").Rows(f).Item(1).ToString = "Geotipos" Then 'Antes había una i aquí pero no se por qué. Ahora lo lógio es que no haya
                        cuenta = cuenta + 1
                    Else
                        ' One matching dimension from any other group ends the check at once with
                        ' False, however many Producto or Geotipos dimensions were counted before
                        ' it.
                        isProductoGeotiposHorizontalFiltros_solo1 = False
                        Exit Function
                    End If
                End If
            Next
            ' Example: suppose the rows include A in Producto and B in Geotipos. With only 'A' in
            ' VarCuboH, cuenta is 1 and the result is True. With both 'A' and 'B' present, cuenta
            ' is 2 and the result stays False. With neither present, cuenta is 0, which also gives
            ' True. Since the query excludes G.Nivel 2 and G.Nivel 3, those names never add to
            ' cuenta.
            If cuenta <= 1 Then
                isProductoGeotiposHorizontalFiltros_solo1 = True
            End If
        End If
    End Function
End Module
