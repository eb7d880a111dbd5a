Imports SIMMIX
Imports System.Data.SqlClient
Imports System.Math
Imports System.Deployment.Application
Imports PELRAVEL_Base

Namespace Global.SIMMIX
Partial Module Funciones

#Region "Variables"
    ' sqlcubo, SelectG/M/T, GroupG/M, FromG, WhereG, strInicioActual/FinActual: the fields of Funciones.vb.
#End Region
#Region "Funciones"
    'Dado un String vacio (sqlcubo) Lo rellena con la sencencia de sql que sera la que se mande al cubo.
    'Devuelve True si se ha construido adeacuadamente el String, false en caso contrario.
    Private Function ConstruirSelectA(ByVal MatrizDim As Object, ByRef SelectA As String) As Boolean

        'Inicializaciones
        Dim FromM1 As String
        Dim WhereM1 As String
        Dim GroupM1 As String
        Dim FromT As String
        Dim WhereT As String
        Dim GroupT As String
        Dim Having As String
        ' Builds one statement from three parts: the global select from ConstruirGSelectA, the
        ' matrix subquery from ConstruirMSelectA aliased M, and the T part from ConstruirT.
        ' SelectG, WhereG, GroupG, SelectM and SelectT are module fields, so they are cleared
        ' first to keep text from an earlier query out of this one.
        SelectA = ""
        SelectG = ""
        WhereG = ""
        GroupG = ""

        'Obtiene la parte Global del Select
        If ConstruirGSelectA(MatrizDim, SelectG, WhereG, GroupG) = False Then
            ' A failed global part returns False and leaves SelectA empty.
            ConstruirSelectA = False
            Exit Function
        End If
        'Obtiene la parte Matriz del Select
        SelectM = ""
        FromM1 = ""
        WhereM1 = ""
        GroupM1 = ""
        ' Only SelectM is used afterwards; ConstruirMSelectA has already folded its From, Where
        ' and Group pieces into SelectM.
        ConstruirMSelectA(MatrizDim, SelectM, FromM1, WhereM1, GroupM1)

        'Obtiene la parte Tempoblacion del Select
        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""
        ' When ConstruirT leaves SelectT empty, no #tempT table is joined below.
        ConstruirT(SelectT, FromT, WhereT, GroupT, False, False, "")

        'Completar el Select
        Having = " Having sum(mmes)<>0 or sum(mmesa)<>0 "
        ' The matrix subquery is joined as alias M, and the join conditions come from WhereG. The
        ' HAVING clause drops groups where both mmes and mmesa sum to zero; a group with either
        ' sum non-zero is kept.
        SelectA = SelectG + " from SEG_ID_SEGMENTACIONES ,#datosD datos, (" + SelectM + ") M "

        ' Without the T table, the t.idprov=m.idprov condition would name an alias missing from
        ' the FROM list, so it is removed from WhereG.
        If SelectT = "" Then
            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")
        Else
            SelectA = SelectA + ", #tempT T "
        End If

        ' Each lookup subquery reads the product's key table under the alias SERV, CLSMAT or
        ' ACTIV. These are the names that the global WHERE matches against, as ConstruirGSelectB
        ' builds it for the B variant.
        If is_Servicio() Then
            SelectA += ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
        End If
        If is_TipoMatricula() Then
            SelectA += ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
        End If
        If is_Actividad() Then
            SelectA += ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
        End If

        ' The FROM list must be complete before WhereG, GroupG and the HAVING clause are appended.
        SelectA = SelectA + WhereG + GroupG + Having


        ' For the Bastidor dimension, a matrix_ap or matrix_am table name in the module's sqlcubo
        ' text is rewritten to matrix_a, and tableQuery is set to match. Both paths return True,
        ' as the normal path does.
        If is_Bastidor() Then
            If InStr(1, sqlcubo, "matrix_ap") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_ap", "matrix_a")
                '--- 09/03/2020 En esta tabla no existe control de los Missings ni de los plazos fijos
                UserInfo.tableQuery = "matrix_a"
                ConstruirSelectA = True
                Exit Function
            ElseIf InStr(1, sqlcubo, "matrix_am") <> 0 Then
                sqlcubo = sqlcubo.Replace("matrix_am", "matrix_a")
                '--- 09/03/2020 En esta tabla no existe control de los Missings ni de los plazos fijos
                UserInfo.tableQuery = "matrix_a"
                ConstruirSelectA = True
                Exit Function
            End If
        End If

        ConstruirSelectA = True


    End Function

    'Dado un String vacio (sqlcubo) Lo rellena con la sencencia de sql que sera la que se mande al cubo.
    Private Sub ConstruirMSelectA(ByVal dimensiones As Object, ByRef SelectM As String, ByRef FromM As String, ByRef WhereM As String, ByRef GroupM As String)

        'Inicializaciones
        SelectM = ""
        ' Builds the matrix subquery. Each selected dimension adds a column to both the select and
        ' group lists, and the key columns PRICARID, idprov, nmuni and cpost are always selected
        ' and grouped so M can be joined on them. Territory and channel filters form the WHERE,
        ' and each list fragment ends in a comma that is trimmed once at the end.
        FromM = ""
        WhereM = ""
        GroupM = ""
        ' mmes is summed under its own name; mmesa is added after the key columns.
        Dim Medida As String = "mmes"
        'Recorrido de cada dimensión
        Dim i As Integer
        Dim Aux As Object
        Dim HayCanales As Boolean = False
        ' Dimension names arrive wrapped in single quotes, such as 'Canales', and are compared in
        ' that form. A name that matches no branch adds nothing.
        Dim NumDimensiones As Integer = UBound(dimensiones)

        For i = 0 To NumDimensiones

            Aux = dimensiones(i)

            If Aux = "'Bastidor'" Then
                SelectM = SelectM + "bastidor,"
                GroupM = GroupM + "bastidor,"
            ElseIf Aux = "'Renting'" Then
                SelectM = SelectM + "can.renting,"
                GroupM = GroupM + "can.renting,"
            ElseIf Aux = "'Canales'" Then
                'Si el usuario tiene activado usar los canales de marca y haya canales de marca seleccionados
                'usaremos esos.
                If UserInfo.UsarCanalesMarca AndAlso UserInfo.CanalesMarca.Length > 0 Then
                    SelectM = SelectM + UserInfo.CanalesMarca & " as canales,"
                    GroupM = GroupM + UserInfo.CanalesMarca & ","
                Else
                    SelectM = SelectM + "can.canales,"
                    GroupM = GroupM + "can.canales,"
                End If
                ' HayCanales records that a channel column is already present, so the channel join
                ' further down does not add another.
                HayCanales = True

            ElseIf Aux = "'Dsg SubCanales'" Then

                Dim consultaDefSubCanalesEmpresa As String = "Select * from administracionOnline.dbo.usrDefSubcanalesEmpresa " &
                                                    "where empresa='" & UserInfo.Empresa & "' and campo='Dsg SubCanales'"
                Dim resultadoDSCE As New DataSet

                ' For 'Dsg SubCanales' the company's own definition is looked up. When a row
                ' exists, the sqlSelect and sqlGroupBy text of its first row is appended as is, so
                ' it must end with a comma like the built-in fragments, and
                ' UserInfo.defSubcanalesEmpresa is set to True.
                resultadoDSCE = WebDs.MyReader(consultaDefSubCanalesEmpresa, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

                If resultadoDSCE.Tables("Table").Rows.Count > 0 Then
                    UserInfo.defSubcanalesEmpresa = True
                    SelectM = SelectM & resultadoDSCE.Tables("Table").Rows(0)("sqlSelect").ToString
                    GroupM = GroupM & resultadoDSCE.Tables("Table").Rows(0)("sqlGroupBy").ToString
                Else
                    SelectM = SelectM + "can.desgsubcanal,"
                    GroupM = GroupM + "can.desgsubcanal,"
                End If
                HayCanales = True

            ElseIf Aux = "'SubCanales'" Then
                SelectM = SelectM + "can.subcanal,"
                GroupM = GroupM + "can.subcanal,"
            ElseIf Aux = "'Tipo Matricula'" Then
                SelectM = SelectM + "clsmat,"
                GroupM = GroupM + "clsmat,"
            ElseIf Aux = "'Actividad'" OrElse Aux = "'Catalogado'" Then
                SelectM = SelectM + "pfpj,"
                GroupM = GroupM + "pfpj,"
            ElseIf Aux = "'Servicio'" Then
                SelectM = SelectM + "servicio,"
                GroupM = GroupM + "servicio,"
            ElseIf Aux = "'Edad Usado'" Then
                SelectM = SelectM + "edad_usado,"
                GroupM = GroupM + "edad_usado,"
            ElseIf Aux = "'Edad VN'" Then
                SelectM = SelectM + "edad_vn,"
                GroupM = GroupM + "edad_vn,"
            ElseIf Aux = "'Tr. Edad Usado'" Then
                ' 'Tr. Edad Usado' shares the edad_usado column with 'Edad Usado' and is added
                ' here only when is_edad_usado() returns false. The same guard pattern applies to
                ' edad_vn and to canales below.
                If Not is_edad_usado() Then
                    SelectM = SelectM + "edad_usado,"
                    GroupM = GroupM + "edad_usado,"
                End If
            ElseIf Aux = "'Tr. Edad VN'" Then
                If Not is_edad_vn() Then
                    SelectM = SelectM + "edad_vn,"
                    GroupM = GroupM + "edad_vn,"
                End If
            ElseIf Aux = "'Agrupados Canales'" Then
                If Not is_canales_o_subcanales() Then
                    SelectM = SelectM + "canales,"
                    GroupM = GroupM + "canales,"
                End If
            ElseIf Aux = "'Agrp Subcanales'" Then
                SelectM = SelectM + "can.subcanal,"
                GroupM = GroupM + "can.subcanal,"
            End If

        Next

        'Obtención del Group, select y el from.
        GroupM = " group by PRICARID,idprov,nmuni,cpost," & GroupM
        ' The key columns are prepended to the group list and appended to the select list. The
        ' select then reads "Select sum(mmes) as mmes,<dimensions> PRICARID,idprov,nmuni,cpost,"
        ' before mmesa is added.
        SelectM = "Select sum(" & Medida & ") as " & Medida & "," & SelectM
        SelectM = SelectM + " PRICARID,idprov,nmuni,cpost,"
        ' tableQuery must hold the matrix table name before the final placeholder replacement,
        ' because that replacement uses it to qualify the channel join columns.
        FromM = " from matrix_a "
        '[20-07-2022] Se cambia la tabla que se usa
        UserInfo.tableQuery = "matrix_a"

        ' The CAN subquery is filtered to the user's product and is joined only when channels or
        ' subchannels are grouped.
        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            '2024-06-17 Agrupar por canales o subcanales conlleva unir la matriz con la tabla de canales
            '2024-06-17 Dado que la PK de la matriz siempre es asign y/o renting no deberia dar lugar a duplicados cruzar
            '2024-06-17 contra la tabla de canales usando esas claves
            '2024-09-23 Dado que desde la red se puede dar el caso que explota columnas de CNIF (un NRP que MIBERO ha dado de
            '2024-09-23 alta y matriculaciones por su red) no deberia dar lugar a duplicados cruzar
            '2024-09-23 contra la tabla de canales usando esas claves y la informacion de canales, subcanales y desgsubcanales.
            FromM = FromM + ",(select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='" & UserInfo.Product & "') CAN "
        End If

        SelectM = SelectM + "sum(mmesa) as mmesa,"
        ' The date range comes from the module fields strInicioActual and strFinActual. Its
        ' trailing " AND " is what the final trim removes when no other condition follows.
        WhereM = "where fecha between '" & strInicioActual & "' AND '" & strFinActual & "' AND "

        If is_canales_o_subcanales() Or is_AgrupadoSubCanales() Then
            '2024-06-17 Dado que la PK de la matriz siempre es asign y/o renting no deberia dar lugar a duplicados cruzar
            '2024-06-17 contra la tabla de canales usando esas claves y las condiciones sobre canal y subcanal
            WhereM = WhereM + " CAN.CANALES=STR*TABLAMATRIX*STR.CANALES AND CAN.DESGSUBCANAL=STR*TABLAMATRIX*STR.SUBCANAL AND CAN.RENTING =STR*TABLAMATRIX*STR.TIPO_DATO   AND "
            ' When channels are joined but no channel dimension was selected, a canales column is
            ' still added to the select and group lists. It comes from the brand channel
            ' expression if one is defined, otherwise from can.canales.
            If Not HayCanales Then
                If UserInfo.CanalesMarca <> "" Then
                    SelectM = SelectM + UserInfo.CanalesMarca & " as canales,"
                    GroupM = GroupM + UserInfo.CanalesMarca & ","
                Else
                    SelectM = SelectM + "can.canales,"
                    GroupM = GroupM + "can.canales,"
                End If
                HayCanales = True
            End If
        End If

        ' Each territory filter is skipped when agrTerritorio aggregates that same level: nprov,
        ' nmuni or cpost.
        If VarTerritorio.Var_Provincia <> "" AndAlso Not agrTerritorio = "nprov" Then
            WhereM = WhereM + " idprov in (" & VarTerritorio.Var_Provincia & ") and"
        End If

        If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
            If Not VarTerritorio.Var_Provincia = "" Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                WhereM = WhereM + VarConsultas.WhereM + " idprov in (" & VarTerritorio.Var_Provincia & ") and"
            End If
        End If

        If VarTerritorio.Var_Municipio <> "" AndAlso Not agrTerritorio = "nmuni" Then
            WhereM = WhereM + " nmuni in (" & VarTerritorio.Var_Municipio & ") and"
        End If

        If VarTerritorio.Var_Cp <> "" AndAlso Not agrTerritorio = "cpost" Then
            WhereM = WhereM + " cpost in (" & VarTerritorio.Var_Cp & ") and"
        End If
        If VarCanales.Var_Canales <> "" Then
            WhereM = WhereM + " can.canales in (" & VarCanales.Var_Canales & ") and"
        End If
        If VarCanales.Var_SubCanales <> "" Then
            WhereM = WhereM + " can.subcanal in (" & VarCanales.Var_SubCanales & ") and"
        End If
        ' For one specific product value, the Tipo Matricula selection filters edad_usado instead
        ' of clsmat.
        If VarCanales.Var_TipoMatricula <> "" Then
            If UserInfo.Product = "galvaliaVO" Then
                WhereM = WhereM + " edad_usado in (" & VarCanales.Var_TipoMatricula & ") and"
            Else
                WhereM = WhereM + " clsmat in (" & VarCanales.Var_TipoMatricula & ") and"
            End If
        End If
        If VarCanales.Var_Actividad <> "" Then
            WhereM = WhereM + " pfpj in (" & VarCanales.Var_Actividad & ") and"
        End If
        If VarCanales.Var_Servicio <> "" Then
            WhereM = WhereM + " servicio in (" & VarCanales.Var_Servicio & ") and"
        End If

        '30-08-2022 Se modifica el cuarto caracter por un sexto caracter dado que se han añadido nuevos caracteres
        If Len(WhereM) = 6 Then
            WhereM = ""
        Else
            ' The last four characters are cut: "... AND " loses "AND ", and "... cpost in ('X')
            ' and" loses " and".
            WhereM = Left(WhereM, Len(WhereM) - 4)
        End If

        ' Drops the final comma from the select list (normally after mmesa or the added canales
        ' column) and from the group list.
        SelectM = Left(SelectM, Len(SelectM) - 1)
        GroupM = Left(GroupM, Len(GroupM) - 1)

        'Concatenaciones a la parte matriz del select
        SelectM = SelectM + FromM + WhereM + GroupM

        ' Replaces the placeholder with tableQuery, set to matrix_a above, which gives conditions
        ' such as CAN.CANALES=matrix_a.CANALES.
        SelectM = SelectM.Replace("STR*TABLAMATRIX*STR", UserInfo.tableQuery)


    End Sub

    'Dado un String vacio (sqlcubo) Lo rellena con la sencencia de sql que sera la que se mande al cubo.
    'Devuelve True si se ha construido adeacuadamente el String, false en caso contrario.
    Private Function ConstruirSelectB(ByVal MatrizDim As Object, ByRef SelectB As String) As Boolean

        'Inicializaciones
        Dim Having As String
        ' Follows the same assembly as ConstruirSelectA, using ConstruirGSelectB and
        ' ConstruirMSelectB and summing matraa instead of mmes and mmesa. SelectT is not rebuilt
        ' here, so whether T is joined depends on what the last ConstruirT call left in the shared
        ' field.
        SelectB = ""
        SelectG = ""
        FromG = ""
        WhereG = ""
        GroupG = ""


        'Obtiene la parte Global del Select
        If ConstruirGSelectB(MatrizDim, SelectG, FromG, WhereG, GroupG) = False Then
            ConstruirSelectB = False
            Exit Function
        End If

        'Obtiene la parte Matriz del Select
        SelectM = ConstruirMSelectB(MatrizDim)

        'Completar el Select
        Having = " Having sum(matraa)<>0 "
        ' The HAVING clause keeps only groups with a non-zero matraa sum. The FROM list is built
        ' the same way as in ConstruirSelectA.
        SelectB = SelectG + " from SEG_ID_SEGMENTACIONES ,#datosD datos, (" + SelectM + ") M "

        If SelectT = "" Then
            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")
        Else
            SelectB = SelectB + ", #tempT T "
        End If

        If is_Servicio() Then
            SelectB += ",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='SERVICIO') SERV "
        End If
        If is_TipoMatricula() Then
            SelectB += ",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='CLAVE') CLSMAT "
        End If
        If is_Actividad() Then
            SelectB += ",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='" & UserInfo.Product & "' and clave='PFPJ') ACTIV "
        End If

        SelectB = SelectB + WhereG + GroupG + Having
        ConstruirSelectB = True

    End Function

    ''' <summary>
    ''' Builds the outer select, its joins and its filters. It returns False only when
    ''' ContruirSelectGFromDimensiones fails; on success, it works on the select and group lists as
    ''' SelectG and GroupG hold them after that call.
    ''' </summary>
    Private Function ConstruirGSelectB(ByVal MatrizDim As Object,
                                   ByRef SelectG As String,
                                   ByRef FromG As String,
                                   ByRef WhereG As String,
                                   ByRef GroupG As String) As Boolean
        Dim empezar As Boolean = True

        If Not ContruirSelectGFromDimensiones(MatrizDim, False, True) Then
            ConstruirGSelectB = False

        Else

            ' mmes and mmesa are emitted as zero, and matraa is summed as FLOAT. The sum is
            ' weighted by split when the user has a network other than "0" and ContieneDatosRed()
            ' is true; for example, matraa 10 with split 0.5 contributes 5.
            If SelectG.Length > 0 Then
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa * split)) as matraa," & SelectG
                Else
                    SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa)) as matraa," & SelectG
                End If

            Else
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa * split)) as matraa"
                Else
                    SelectG = "Select 0 AS mmes, 0 as mmesa,CONVERT(FLOAT, Sum(matraa)) as matraa"
                End If

            End If

            ' idSeg is concatenated without quotes here. The base conditions tie datos, the
            ' segmentation table and M together on PRICARID.
            FromG = " from SEG_ID_SEGMENTACIONES ,#datosD datos"
            WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and " _
            & "SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and " _
            & "SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID "


            ' These conditions match the SERV, CLSMAT and ACTIV subqueries that ConstruirSelectB
            ' adds to the FROM list under the same checks.
            If is_Servicio() Then
                WhereG = WhereG + "AND convert(tinyint, SERV.ID) = m.servicio "
            End If

            If is_TipoMatricula() Then
                WhereG = WhereG + "AND CLSMAT.ID=m.clsmat "
            End If

            If is_Actividad() Then
                WhereG = WhereG + "AND ACTIV.ID=m.pfpj "
            End If

            'Cambio para el uso de CNIF [20/11/2018]
            If is_Geografia() OrElse hayFiltroGeografia() Then
                '23/11/2021 Si esta seleccionado el filtro de red avanzado usamos la posible red asociada en geografia.
                If UserInfo.redes AndAlso UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    ' With geography in play, M joins T on province, and also on municipality and
                    ' postcode when network data applies or incluirMuniCp() is true. Every branch
                    ' ends in " and " so the filters can follow.
                    WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                Else
                    '11/JUN/2019 [en función al tipo de desglose viene t.nmuni = m.nmuni and t.cpost = m.cpost]
                    If incluirMuniCp() Then
                        WhereG = WhereG & " and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost and "
                    Else
                        WhereG = WhereG & " and t.idprov=m.idprov and "
                    End If
                End If
            Else
                WhereG = WhereG + " and "
            End If

            If GroupG.Length > 0 Then
                GroupG = " group by " & GroupG
            End If

            If VarProducto.Var_Licencias <> "" Then
                'licencias 
                WhereG = WhereG + " bodytype in(" & VarProducto.Var_Licencias & ") and "
            End If

            If CBool(UserInfo.UsarCanalesMarca) And Not UserInfo.CanalesMarca = "" Then
                If Not VarCanales.Var_Canales = "" Then
                    'Canales
                    WhereG = WhereG + " canales in (" & VarCanales.Var_Canales & ") and"
                End If
            End If

            ' The mercado, seg, subseg, marca, modelo and version filters are skipped when
            ' agrProducto aggregates that same level; the other product filters always apply when
            ' set.
            If Not VarProducto.Var_Mercado = "" AndAlso Not agrProducto = "mercado" Then
                WhereG = WhereG + " mercado in (" & VarProducto.Var_Mercado & ") and "
            End If
            If Not VarProducto.Var_SEG_CC = "" Then
                'Productos especiales
                WhereG = WhereG + VarProducto.Var_SEG_CC & " and "
            End If
            If Not VarProducto.Var_Seg = "" AndAlso Not agrProducto = "seg" Then
                WhereG = WhereG + " SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
            End If
            If Not VarProducto.Var_SubSeg = "" AndAlso Not agrProducto = "subseg" Then
                WhereG = WhereG + " SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
            End If
            If Not VarProducto.Var_Marca = "" AndAlso Not agrProducto = "marca" Then
                WhereG = WhereG + " marca in (" & VarProducto.Var_Marca & ") and"
            End If
            If Not VarProducto.Var_Modelo = "" AndAlso Not agrProducto = "modelo" Then
                WhereG = WhereG + " modelo in (" & VarProducto.Var_Modelo & ") and"
            End If
            If Not VarProducto.Var_ModelYear = "" Then
                WhereG = WhereG + " modelyear in (" & VarProducto.Var_ModelYear & ") and"
            End If
            If Not VarProducto.Var_SerieAnio = "" Then
                WhereG = WhereG + " serieanio in (" & VarProducto.Var_SerieAnio & ") and"
            End If
            If Not VarProducto.Var_SerieMes = "" Then
                WhereG = WhereG + " seriemes in (" & VarProducto.Var_SerieMes & ") and"
            End If
            If Not VarProducto.Var_BodyType = "" Then
                WhereG = WhereG + " bodytype in (" & VarProducto.Var_BodyType & ") and"
            End If
            If Not VarProducto.Var_NPtas = "" Then
                WhereG = WhereG + " nptas in (" & VarProducto.Var_NPtas & ") and"
            End If
            If Not VarProducto.Var_Traccion = "" Then
                WhereG = WhereG + " traccion in (" & VarProducto.Var_Traccion & ") and"
            End If
            If Not VarProducto.Var_Fuel = "" Then
                WhereG = WhereG + " fuel in (" & VarProducto.Var_Fuel & ") and"
            End If
            If Not VarProducto.Var_CC = "" Then
                WhereG = WhereG + " CC in (" & VarProducto.Var_CC & ") and"
            End If
            If Not VarProducto.Var_NumCil = "" Then
                WhereG = WhereG + " numcil in (" & VarProducto.Var_NumCil & ") and"
            End If
            If Not VarProducto.Var_CV = "" Then
                WhereG = WhereG + " CV in (" & VarProducto.Var_CV & ") and"
            End If
            If Not VarProducto.Var_Cambio = "" Then
                WhereG = WhereG + " cambio in (" & VarProducto.Var_Cambio & ") and"
            End If
            If Not VarProducto.Var_Peso = "" Then
                WhereG = WhereG + " peso in (" & VarProducto.Var_Peso & ") and"
            End If
            If Not VarProducto.Var_Precio = "" Then
                WhereG = WhereG + " precio in (" & VarProducto.Var_Precio & ") and"
            End If
            If Not VarProducto.Var_Promocion = "" Then
                WhereG = WhereG + " promocion in (" & VarProducto.Var_Promocion & ") and"
            End If
            If Not VarProducto.Var_Emisiones = "" Then
                WhereG = WhereG + " emisiones in (" & VarProducto.Var_Emisiones & ") and"
            End If
            If Not VarProducto.Var_Version = "" AndAlso Not agrProducto = "version" Then
                WhereG = WhereG + " version in (" & VarProducto.Var_Version & ") and"
            End If

            ' Cuts the last four characters unconditionally. A trailing " and " loses "and " and a
            ' trailing " and" loses " and"; with no filters and no geography, "... m.PRICARID  and
            ' " becomes "... m.PRICARID  ".
            WhereG = Left(WhereG, Len(WhereG) - 4) 'Si no se ha añadido nada al where, se borra
            'Informacion a agrupar (Territorio).
            If agrTerritorio <> "" Then

                ' agtr is appended after a separating comma unless the list already ends in one.
                ' For an empty list, LastIndexOf gives -1, which equals Length - 1, so no comma is
                ' added.
                If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
                    SelectG = SelectG & "agtr "
                Else
                    SelectG = SelectG & ",agtr "
                End If

                If GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
                    GroupG = GroupG & "agtr "
                Else
                    GroupG = GroupG & ",agtr "
                End If

            End If 'Informacion a agrupar (Territorio).

            ' Removes a trailing comma left by the dimension columns; agtr is followed by a space,
            ' so this step does not affect it.
            If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
                SelectG = SelectG.Substring(0, SelectG.Length - 1)
            End If
            If GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
                GroupG = GroupG.Substring(0, GroupG.Length - 1)
            End If

            ' The full province, municipality and postcode join to T is removed from WhereG when
            ' all of these hold: provincial breakdown is on, is_Not_Geografia() is true, the
            ' province, municipality, postcode, zone and concession filters are empty, and the
            ' region is "00".
            Dim hayDesgloseProv As Boolean = UserInfo.desgloseProvincial
            If hayDesgloseProv = empezar Then
                If is_Not_Geografia() And VarTerritorio.Var_Provincia = "" _
                        And VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" _
                        And VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" _
                        And VarTerritorio.Var_Concesion = "" Then
                    WhereG = Replace(WhereG, "and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost", "")
                End If
            End If

            ConstruirGSelectB = True

        End If 'No esta vacio

    End Function
#End Region


End Module
End Namespace
