Imports NorraNix

''' <summary>
''' The server side of the clients' cube predicates and builders (SIMMIX/ZENVORIO Funciones): each reads the
''' same fields from the SIMMIX_Model it is given (Cubo.CuboV/H/F/M, Territorio, Canales, Eficiencia,
''' Agrupados, UserInfo) that the clients' versions read from their globals.
''' </summary>
Public Module InformesSIMMIXHelper

    ' A dimension is placed when its quoted name stands in one of the three axes.
    Private Function enEjes(m As SIMMIX_Model, dimension As String) As Boolean
        Return InStr(1, m.Cubo.CuboV, dimension) <> 0 OrElse InStr(1, m.Cubo.CuboH, dimension) <> 0 OrElse InStr(1, m.Cubo.CuboF, dimension) <> 0
    End Function

    ' A measure is chosen when its quoted name stands in CuboM.
    Private Function enMedidas(m As SIMMIX_Model, medida As String) As Boolean
        Return InStr(1, m.Cubo.CuboM, medida) <> 0
    End Function

#Region "Dimensiones"
    Public Function is_Actividad(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Actividad'")
    End Function
    Public Function is_Acumulado(m As SIMMIX_Model, Optional ByVal sinComillas As Boolean = False) As Boolean
        Return enEjes(m, If(sinComillas, "Acumulado", "'Acumulado'"))
    End Function
    Public Function is_AcumuladoJapones(m As SIMMIX_Model, Optional ByVal sinComillas As Boolean = False) As Boolean
        Return enEjes(m, If(sinComillas, "Acum. japonés", "'Acum. japonés'"))
    End Function
    Public Function is_AgrupadoSubCanales(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Agrp Subcanales'")
    End Function
    Public Function is_Año(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Año'")
    End Function
    Public Function is_AñoMes(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Año + Mes'")
    End Function
    Public Function is_Mes(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Mes'")
    End Function
    Public Function is_Bastidor(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Bastidor'")
    End Function
    Public Function is_Fuel(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Fuel'")
    End Function
    Public Function is_Marca(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Marca'")
    End Function
    Public Function is_Servicio(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Servicio'")
    End Function
    Public Function is_TipoMatricula(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Tipo Matricula'")
    End Function
    Public Function is_edad_usado(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Edad Usado'")
    End Function
    Public Function is_edad_vn(m As SIMMIX_Model) As Boolean
        Return enEjes(m, "'Edad VN'")
    End Function

    ''' <summary>
    ''' False whenever one of the three axes is Nothing, as in the clients.
    ''' </summary>
    Public Function is_Geografia(m As SIMMIX_Model) As Boolean
        If m.Cubo.CuboF Is Nothing OrElse m.Cubo.CuboH Is Nothing OrElse m.Cubo.CuboV Is Nothing Then Return False
        For Each d As String In {"'Región'", "'Zona'", "'Concesión'", "'Puntos de Venta'", "'Cod Concesión'", "'Cod Punto de Venta'", "'Provincia'", "'Municipio'", "'Cp'"}
            If enEjes(m, d) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Also True when a channel or subchannel is filtered, even with no channel field in the axes.
    ''' </summary>
    Public Function is_canales_o_subcanales(m As SIMMIX_Model) As Boolean
        For Each d As String In {"'Renting'", "'Canales'", "'SubCanales'", "'Dsg SubCanales'", "'Agrp Subcanales'"}
            If enEjes(m, d) Then Return True
        Next
        Return m.Canales.Canales <> "" Or m.Canales.SubCanales <> ""
    End Function

    ''' <summary>
    ''' A dimension that names one of the user's brand groups (usrGruposmarcasOnline.NOMBREGRUPO);
    ''' str comes quoted from the axes, as 'Grupo'.
    ''' </summary>
    Public Function is_GrupoMarcas(m As SIMMIX_Model, ByVal str As String) As Boolean
        Dim grupos As AdministracionOnLine.usrGruposMarcasOnlineManager = AdministracionOnLine.usrGruposMarcasOnlineManager.Instance
        Return grupos.getGrupoMarcas(m.UserInfo.IdUser, m.UserInfo.Product, m.UserInfo.DataBase, str.Trim("'"c)).Rows.Count > 0
    End Function
#End Region

#Region "Medidas"
    ''' <summary>
    ''' An empty var falls back to CuboM and is written back to the caller, as in the clients.
    ''' </summary>
    Public Function is_Matricul(m As SIMMIX_Model, Optional ByRef var As String = "") As Boolean
        If var = "" Then var = m.Cubo.CuboM
        Return InStr(1, var, "'Matricul.'") <> 0
    End Function
    Public Function is_VO(m As SIMMIX_Model, Optional ByRef var As String = "") As Boolean
        If var = "" Then var = m.Cubo.CuboM
        Return InStr(1, var, "'VO mes'") <> 0
    End Function
    Public Function is_Ventas(m As SIMMIX_Model, Optional ByRef var As String = "") As Boolean
        If var = "" Then var = m.Cubo.CuboM
        Return InStr(1, var, "'Ventas'") <> 0
    End Function
    Public Function is_Matr_aa(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Matr. aa.'")
    End Function
    Public Function is_VO_aa(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'VO aa.'")
    End Function
    Public Function is_Ventas_aa(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Vtas. aa.'")
    End Function
    Public Function is_Muestras(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Muestras'")
    End Function
    Public Function is_BatallaMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Batalla'")
    End Function
    Public Function is_CilindradaMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Cilindrada'")
    End Function
    Public Function is_ConsumoMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Consumo'")
    End Function
    ''' <summary>
    ''' Any measure holding "Pob", quoted or not.
    ''' </summary>
    Public Function is_CuboPoblacion(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "Pob")
    End Function
    Public Function is_EficienciaMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Cl.IDAE'")
    End Function
    Public Function is_EmisionesMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Co2'")
    End Function
    ''' <summary>
    ''' Unquoted: any measure holding "Gasto medio".
    ''' </summary>
    Public Function is_GastoMedioMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "Gasto medio")
    End Function
    Public Function is_InvPromocMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Inv. Promocional'")
    End Function
    Public Function is_Km(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Km.'")
    End Function
    Public Function is_PMAMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'PMA'")
    End Function
    Public Function is_PesoMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Peso'")
    End Function
    Public Function is_PotenciaKWMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Potencia KW'")
    End Function
    Public Function is_PotenciaMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Potencia'")
    End Function
    Public Function is_PrecioAjustado(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Pr.VO.Ajdo.'")
    End Function
    Public Function is_PrecioMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Precio'")
    End Function
    Public Function is_PrecioVODeclarado(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Pr.VO.Dcldo.'")
    End Function
    Public Function is_PromocionMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Promoción'")
    End Function
    Public Function is_ValorAjustado(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Valor € Ajdo.'")
    End Function
    Public Function is_ValorDeclarado(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Valor € Dcldo.'")
    End Function
    Public Function is_ValorEurosMed(m As SIMMIX_Model) As Boolean
        Return enMedidas(m, "'Valor €'")
    End Function
#End Region

#Region "Territorio"
    ''' <summary>
    ''' Region "00" counts as no region.
    ''' </summary>
    Public Function hayFiltroGeografia(m As SIMMIX_Model) As Boolean
        With m.Territorio
            Return Not ((.Region = "" Or .Region = "00") AndAlso .AManager = "" AndAlso .Zona = "" AndAlso .Concesion = "" _
                AndAlso .PtosVenta = "" AndAlso .Provincia = "" AndAlso .Municipio = "" AndAlso .Cp = "")
        End With
    End Function

    Public Function incluirMuniCp(m As SIMMIX_Model) As Boolean
        If m.Cubo.CuboF Is Nothing OrElse m.Cubo.CuboH Is Nothing OrElse m.Cubo.CuboV Is Nothing Then Return False
        Return m.Territorio.Municipio <> "" OrElse m.Territorio.Cp <> "" OrElse enEjes(m, "Municipio") OrElse enEjes(m, "Cp")
    End Function

    ''' <summary>
    ''' A network filter (region other than "00", zone, dealer, point of sale) or a network,
    ''' province, municipality or postcode field in the axes.
    ''' </summary>
    Public Function contieneDatosRed(m As SIMMIX_Model) As Boolean
        With m.Territorio
            If (.Region <> "" AndAlso .Region <> "00") OrElse .Zona <> "" OrElse .Concesion <> "" OrElse .PtosVenta <> "" Then Return True
        End With
        For Each d As String In {"Región", "Zona", "Concesión", "Puntos de Venta", "Cod Concesión", "Cod Punto de Venta", "ID Punto de Venta", "ID Concesión", "Habitat", "Provincia", "Municipio", "Cp"}
            If m.Cubo.CuboV.Contains(d) OrElse m.Cubo.CuboF.Contains(d) OrElse m.Cubo.CuboH.Contains(d) Then Return True
        Next
        Return False
    End Function
#End Region

#Region "Construcción"
    ''' <summary>
    ''' True when a brand or time dimension stands in the axes of an efficiency cube; dimDeneg gets
    ''' the last one found.
    ''' </summary>
    Public Function dimensionesDenegadas(m As SIMMIX_Model, ByRef dimDeneg As String) As Boolean
        dimDeneg = ""
        For Each dimension As String In Split("'Marca','Modelo','Marca y Modelo','Marca Modelo BT','Marca / Modelo','Mar / Mod / Ver','Variante','Variante2','Cubicaje','" &
                       "Versión','Año + Mes','Año / Mes','Trimestre + Mes','Año','Mes','Acumulado','Acum. japonés','Mes + Semana','Semana + Dia','Mes + Semana','Semana + Dia','Dia','01 / Mes / Año'", ",")
            If enEjes(m, dimension) Then
                dimDeneg = dimension
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when one of the user's brand groups stands in the axes.
    ''' </summary>
    Public Function dimensionesGruposMarcasDenegadas(m As SIMMIX_Model) As Boolean
        Dim grupos As AdministracionOnLine.usrGruposMarcasOnlineManager = AdministracionOnLine.usrGruposMarcasOnlineManager.Instance
        For Each r As DataRow In grupos.getGrupoMarcas(m.UserInfo.IdUser, m.UserInfo.Product, m.UserInfo.DataBase, "").Rows
            If enEjes(m, "'" & r("NombreGrupo").ToString & "'") Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Builds the efficiency select (brand against the rest) over SelectG, which the caller has built
    ''' from the dimensions; GroupG gets the extra columns and ",marca".
    ''' </summary>
    Public Sub construirEfectividad(m As SIMMIX_Model, ByVal MatrizDim As Object, ByVal MarcaEfectividad As String, ByRef SelectEfectividad As String, ByRef GroupEfectividad As String,
                                    ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String)
        Dim SelectTemp As String = ""
        SelectEfectividad = SelectG
        ' The clients start GroupG as "group by " before the dimensions are added to it.
        If Left(GroupG, 9) <> "group by " Then GroupG = "group by " & GroupG

        Dim MarcaSql As String = Replace(MarcaEfectividad, "'", "''")
        If is_Matricul(m, "") Or is_VO(m, "") Or is_Ventas(m, "") Then
            SelectTemp = " Select marca=case when marca='" & MarcaSql & "' then sum(mmes) else 0 end," &
                    "resto=case when marca<>'" & MarcaSql & "' then sum(mmes) else 0 end,"
        End If

        If (is_ConsumoMed(m) Or is_GastoMedioMed(m)) Then SelectEfectividad &= "TotalConsumo,"
        If (is_GastoMedioMed(m)) Then
            If (Not is_Fuel(m)) Then SelectEfectividad &= "fuel,"
            If (Not is_AñoMes(m) And Not is_Mes(m) And Not is_Año(m)) Then SelectEfectividad &= "strAnio,strMes,fecha,"
        End If
        If (is_ConsumoMed(m) Or is_GastoMedioMed(m)) Then GroupG &= "TotalConsumo,"
        If (is_GastoMedioMed(m)) Then
            If (Not is_Fuel(m)) Then GroupG &= "fuel,"
            If (Not is_AñoMes(m) And Not is_Mes(m) And Not is_Año(m)) Then GroupG &= "strAnio,strMes,fecha,"
        End If
        If SelectEfectividad.Length > 0 Then SelectEfectividad = Left(SelectEfectividad, SelectEfectividad.Length - 1)
        GroupEfectividad = GroupG

        If m.Agrupados.AgrTerritorio <> "" Then
            If SelectEfectividad = "" OrElse SelectEfectividad.LastIndexOf(",") = SelectEfectividad.Length - 1 Then
                SelectEfectividad &= "agtr "
            Else
                SelectEfectividad &= ",agtr "
            End If
            If GroupEfectividad = "" OrElse GroupEfectividad.LastIndexOf(",") = GroupEfectividad.Length - 1 Then
                GroupEfectividad &= "agtr "
            Else
                GroupEfectividad &= ",agtr "
            End If
        End If

        If Left(SelectEfectividad, 1) = "," Then
            SelectEfectividad = "Select sum(marca) as marca,sum(resto) as resto,sum(mmes) as mmes" & SelectEfectividad & " from (" & SelectTemp
        Else
            SelectEfectividad = "Select sum(marca) as marca,sum(resto) as resto,sum(mmes) as mmes," & SelectEfectividad & " from (" & SelectTemp
        End If
        SelectG = SelectG.Replace("Select", "")
        GroupEfectividad = ") a " & GroupEfectividad
        If GroupEfectividad.LastIndexOf(",") = GroupEfectividad.Length - 1 Then
            GroupEfectividad = GroupEfectividad.Substring(0, GroupEfectividad.Length - 1)
        End If
        GroupG = GroupG & ",marca"
    End Sub

    ''' <summary>
    ''' " (range OR range ...) and " over vintrscom for the chosen IDAE classes (Eficiencia.Eficiencia,
    ''' as 'A','B',...).
    ''' </summary>
    Public Function construirWhereEficiencia(m As SIMMIX_Model) As String
        Dim Where As String = " ("
        For Each elem As String In Split(m.Eficiencia.Eficiencia, ",")
            Select Case Replace(elem, "'", "")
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
        Where = Where.Substring(0, Where.Length - 3)
        Return Where & ") and "
    End Function
#End Region

#Region "Bastidor y fechas"
    ''' <summary>
    ''' The user's chassis brands (usrBastidores) as 'A','B'; "" when there are none.
    ''' </summary>
    Public Function getMarcasBastidor(m As SIMMIX_Model) As String
        Dim bastidores As AdministracionOnLine.usrBastidoresManager = AdministracionOnLine.usrBastidoresManager.Instance
        Dim listaMarcas As String = ""
        For Each r As DataRow In bastidores.getMarcasBastidor(m.UserInfo.IdUser, m.UserInfo.Product, m.UserInfo.DataBase).Rows
            listaMarcas &= "'" & r(0).ToString & "',"
        Next
        If listaMarcas.Length > 0 Then listaMarcas = listaMarcas.Substring(0, listaMarcas.Length - 1)
        Return listaMarcas
    End Function

    ''' <summary>
    ''' The user's chassis start date as dd/MM/yyyy (day 01); "" when there is none.
    ''' </summary>
    Public Function getDateBastidor(m As SIMMIX_Model) As String
        Dim bastidores As AdministracionOnLine.usrBastidoresManager = AdministracionOnLine.usrBastidoresManager.Instance
        Return bastidores.getDateBastidor(m.UserInfo.IdUser, m.UserInfo.Product, m.UserInfo.DataBase)
    End Function

    ''' <summary>
    ''' The last day of Fecha's month as yyyyMMdd.
    ''' </summary>
    Public Function fechaFinMes(ByVal Fecha As Date) As String
        Dim fechaAux As Date = DateAdd("m", 1, Fecha)
        fechaAux = DateSerial(Year(fechaAux), Month(fechaAux), 1)
        fechaAux = DateAdd("d", -1, fechaAux)
        Return Format(fechaAux, "yyyyMMdd")
    End Function
#End Region
End Module
