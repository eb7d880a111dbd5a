Imports _WM
Imports PELRAVEL_Base
Imports System.Text
Imports NorraNix

Namespace Global.DORTATIA

''' <summary>
''' Builds and runs dynamic T-SQL for SIMMIX reports from a SIMMIX_Model, producing two statements.
''' One inserts aggregated rows into administracionOnline.dbo.usrDatosMapas for maps; the other
''' returns the cube result set. construirQuery calls the builders in order (ConstruirG, ConstruirM,
''' ConstruirT, ConstruirP), which fill the string fields below, then stitches the fragments
''' together and rewrites table names. The fragments and o_simmix are instance state, so calls on
''' one instance must not overlap.
''' </summary>
Public Class InformesSIMMIX_DAO
    Inherits PELRAVEL_Base.SqlBase

    ''' <summary>
    ''' The G fragments describe the outer query over SEG_ID_SEGMENTACIONES, #datosD and the M
    ''' derived table: its select list, its join-plus-filter WHERE text and its GROUP BY.
    ''' construirQuery passes these fields ByRef to ConstruirG, so that method's parameters are the
    ''' same storage that ConstruirSelectGFromDimensiones appends to.
    ''' </summary>
    Dim SelectG As String
    Dim FromG As String
    Dim WhereG As String
    Dim GroupG As String

    ''' <summary>
    ''' ConstruirM leaves the whole inner aggregate over the matrix tables in SelectM, with select,
    ''' from, where and group already joined. WhereM is kept apart and still holds the
    ''' STR*TABLAMATRIX*STR token, so the maps query can reuse it against matrix_s.
    ''' </summary>
    Dim SelectM As String
    Dim FromM As String
    Dim WhereM As String
    Dim GroupM As String

    ''' <summary>
    ''' Filled by ConstruirP with a product-only FROM and WHERE over SEG_ID_SEGMENTACIONES and
    ''' #datosD.
    ''' </summary>
    Dim SelectP As String
    Dim FromP As String
    Dim WhereP As String
    Dim GroupP As String

    ''' <summary>
    ''' Filled by ConstruirT. SelectT ends up holding the whole script that creates #tempT (province
    ''' rows, optionally municipality, postcode and network split), or stays empty when no territory
    ''' applies.
    ''' </summary>
    Dim SelectT As String
    Dim FromT As String
    Dim WhereT As String
    Dim GroupT As String

    ''' <summary>
    ''' Cube dimension columns as seen from outside the query, as plain names or bracketed aliases
    ''' such as [variante]. SelectG and GroupG hold the matching SQL expressions.
    ''' </summary>
    Dim selectDim As String
    Dim groupDim As String

    ''' <summary>
    ''' Population variant of the select: it carries NULL for mmes and real sums of the Pob columns,
    ''' while SelectG carries NULL for those same Pob columns, so both lists line up column for
    ''' column.
    ''' </summary>
    Dim SelectGPob2 As String
    Dim WhereGPob2 As String
    Dim GroupGPob2 As String

    Dim SelectGPob As String
    Dim GroupGPob As String

    ''' <summary>
    ''' Select list for the accumulated half of a UNION ALL. It copies SelectG as it stands when the
    ''' Acumulado dimension is processed, with fixed month-range and year labels in place of
    ''' per-month ones.
    ''' </summary>
    Dim SelectG_Acum As String
    ''' <summary>
    ''' Copy of SelectT taken before the region delete statements are appended, so the maps
    ''' statement recreates #tempT without those deletes while the cube statement runs them.
    ''' </summary>
    Dim SelectTmapas As String 'Para los CCAA de mapas
    ''' <summary>
    ''' Produced by InformesSIMMIXHelper.construirEfectividad. The select part is placed before
    ''' SelectG and the group part after the HAVING; both are emptied when the caller's sender does
    ''' not match the query's sender.
    ''' </summary>
    Dim SelectEfectividad As String
    Dim GroupEfectividad As String
    ''' <summary>
    ''' The wrapped "(SelectM) M " text with its first start date moved back to the start of the
    ''' accumulation period.
    ''' </summary>
    Dim SelectM2 As String


    ''' <summary>
    ''' Rebuilt on every construirQuery call from the count measures in use. It is an empty string
    ''' when none applies, so appending it to the statement adds nothing.
    ''' </summary>
    Dim SqlHaving As String = ""

    ''' <summary>
    ''' yyyymmdd text for the first day of the accumulation period, set only when an accumulated
    ''' dimension is requested.
    ''' </summary>
    Dim f_nueva As String
    Dim varGrupoMarca = 0

    ''' <summary>
    ''' The two finished statements; construirQuery returns one of them depending on isMapa.
    ''' medidaMapa is assigned twice per call, and the assignment in construirQuery runs last.
    ''' </summary>
    Dim sqlMapas As String
    Dim sqlCubo As String
    Dim medidaMapa As String
    ''' <summary>
    ''' Set by each entry point before construirQuery runs. Every builder reads it, and some write
    ''' back into it: UserInfo.tableQuery records the matrix table chosen, and Territorio.Provincia
    ''' can be shortened.
    ''' </summary>
    Private o_simmix As SIMMIX_Model


    ''' <summary>
    ''' Within this class, only strVERSION, strMODELOFUEL and strMODELOFUELMOTOR are compared.
    ''' strVERSION matches the 'Versión' dimension once its quotes are stripped; the two Modelo
    ''' constants are matched against UserInfo.LevelDataKey to pick the text of the Variante column.
    ''' </summary>
    Const strYES As String = "YES"
    Const strNO As String = "NO"
    Const strSOLORED As String = "Sólo red"
    Const strMAPASyRED As String = "Mapas y Red"
    Const strNADA As String = "Ninguno"
    Const strSOLOMAPPROV As String = "Mapas provinciales"
    Const strMAPPROVeIND As String = "Indices y Mapas provinciales"
    Const strMODELOFUEL As String = "Modelo + Fuel"
    Const strMODELOFUELMOTOR As String = "Modelo + Fuel + Motor"
    Const strVERSION As String = "Versión"
    Const strNACIONAL As String = "Nacional"
    Const strPROVINCIAL As String = "Provincial"
    Const strMUNICP As String = "Municipio + CP"
    Const strTODO As String = "Todo"
    Const strMADA As String = "Nada"
    Const strINTERMEDIO As String = "Intermedio"
    ''' <summary>
    ''' Singleton used for brand groups. getGrupoMarcas supplies rows whose "Sel" text is
    ''' concatenated as the body of a CASE. getSelectGrupoMarcas supplies the select expression for
    ''' one brand-group dimension.
    ''' </summary>
    Private m_usrGruposMarcas As AdministracionOnLine.usrGruposMarcasOnlineManager = AdministracionOnLine.usrGruposMarcasOnlineManager.Instance

    ''' <summary>
    ''' Runs the maps statement only for its side effect: rows inserted into usrDatosMapas, tagged
    ''' with the product and UserInfo.IdUnico. sqlMapas reads #datosD but does not create it, so
    ''' this method creates it first from the database-qualified datos table.
    ''' </summary>
    Friend Sub crearUsrDatosMapas(obj_simmix As SIMMIX_Model)

        Dim queryDatosD As String
        Dim mainConstruirQuery As String
        Dim sql As String

        Try

            o_simmix = obj_simmix
            ' strUpdateModelos is appended directly after the table name, so it must be text that
            ' can follow "SELECT ... FROM table", such as a WHERE clause or nothing at all.
            queryDatosD = String.Format("SELECT * INTO #datosD FROM [{0}].dbo.datos {1}" _
                                        , o_simmix.UserInfo.DataBase _
                                        , o_simmix.UserInfo.strUpdateModelos)


            mainConstruirQuery = construirQuery()
            ' The whole script runs as one batch: USE switches database, #datosD is filled, the
            ' maps script runs (recreating #tempT and inserting the rows), then #datosD is
            ' dropped. When construirQuery returns "" after a permission check, the batch only
            ' creates and drops #datosD.
            sql = String.Format("USE [{0}]  {1} {2} DROP TABLE #datosD", o_simmix.UserInfo.DataBase, queryDatosD, mainConstruirQuery)

            Me.executeNonQuery(sql)

        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact; nothing is rolled back
            ' here.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Returns the cube rows. construirQuery(False) returns sqlCubo, which already begins with
    ''' "select * into #datosD from datos" plus strUpdateModelos, so this batch only adds the USE
    ''' prefix and the final DROP of #datosD.
    ''' </summary>
    Friend Function getDataTableFromSimmixModel(obj_simmix As SIMMIX_Model) As DataTable
        Dim dtResultado As DataTable
        Dim mainConstruirQuery As String
        Dim sql As String
        Try
            o_simmix = obj_simmix
            mainConstruirQuery = construirQuery(False)
            sql = String.Format("USE [{0}]  {1} DROP TABLE #datosD", o_simmix.UserInfo.DataBase, mainConstruirQuery)
            dtResultado = Me.getDataTable(sql, "Table", False)
        Catch ex As Exception
            Throw
        End Try
        Return dtResultado
    End Function

    ''' <summary>
    ''' Returns the maps statement when isMapa is True, otherwise the cube statement. The steps run
    ''' in this order: permission checks, effectiveness fragments, G, M, T and P fragments, maps
    ''' statement, HAVING, cube statement, optional accumulated UNION, the #datosD prefix, then
    ''' table-name rewrites for sales, 'a' tables and bastidor/subchannel cases. Returns "" when a
    ''' permission check fails.
    ''' </summary>
    Private Function construirQuery(Optional isMapa As Boolean = True) As String
        Dim queryMapas As String
        Dim sql As String = ""
        Dim cubosSinDefecto As String = ""

        ' Joins the non-empty cube axes with commas and then drops the last comma. For example,
        ' CuboV "'Marca'", empty CuboH and CuboF "'Año'" give "'Marca','Año'", which Split turns
        ' into one entry per dimension.
        If o_simmix.Cubo.CuboV <> "" Then cubosSinDefecto = cubosSinDefecto & o_simmix.Cubo.CuboV & ","

        If o_simmix.Cubo.CuboH <> "" Then cubosSinDefecto = cubosSinDefecto & o_simmix.Cubo.CuboH & ","

        If o_simmix.Cubo.CuboF <> "" Then cubosSinDefecto = cubosSinDefecto & o_simmix.Cubo.CuboF & ","

        If cubosSinDefecto <> "" Then
            cubosSinDefecto = Microsoft.VisualBasic.Left(cubosSinDefecto, Len(cubosSinDefecto) - 1)
        End If

        ' With every axis empty, Split returns a single empty string.
        ' ConstruirSelectGFromDimensiones skips it by its IsNullOrEmpty test, and the other loops
        ' simply match no case.
        Dim strDimensionesCubo As Object = Split(cubosSinDefecto, ",")

        ' The effectiveness columns are built only when the caller's sender equals the query's
        ' sender and is not empty. The G fields are reset right after this block, so from this
        ' branch only SelectEfectividad, GroupEfectividad, selectDim and groupDim carry forward.
        If o_simmix.SenderName = o_simmix.Consulta.SenderName And o_simmix.Consulta.SenderName <> "" Then
            Dim varGrupoMarca As String = ""

            ' A denied dimension or denied brand group jumps to the end with sql still "", so both
            ' entry points receive an empty statement.
            If InformesSIMMIXHelper.dimensionesDenegadas(o_simmix, varGrupoMarca) Then GoTo final
            If InformesSIMMIXHelper.dimensionesGruposMarcasDenegadas(o_simmix) Then GoTo final
            ConstruirSelectGFromDimensiones(strDimensionesCubo)
            Call InformesSIMMIXHelper.construirEfectividad(o_simmix, strDimensionesCubo, o_simmix.MarcaEfectividad, SelectEfectividad, GroupEfectividad, SelectG, WhereG, GroupG)
        Else
            SelectEfectividad = ""
            GroupEfectividad = ""
        End If

        SelectG = ""
        WhereG = ""
        GroupG = ""

        SelectGPob = ""
        GroupGPob = ""
        SelectGPob2 = ""
        WhereGPob2 = ""
        GroupGPob2 = ""

        Call ConstruirG(strDimensionesCubo, SelectG, WhereG, GroupG, SelectGPob, GroupGPob)
        ' The effectiveness select is placed in front of SelectG, so every "Select" in SelectG is
        ' removed to leave one select keyword. marca is added to the GROUP BY because the
        ' effectiveness part groups by brand.
        If SelectEfectividad <> "" Then
            SelectG = SelectG.Replace("Select", "")
            GroupG = GroupG & ",marca"
        End If
        ' ConstruirM must run before ConstruirT and before the maps section. Both check SelectM
        ' for nmuni or cpost to decide whether #tempT and the grouping keep municipality and
        ' postcode.
        Call ConstruirM(strDimensionesCubo, SelectM, FromM, WhereM, GroupM)
        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""

        ' The effectiveness button asks ConstruirT to restrict regions to 0 when grouping by
        ' territory. "Población" builds a territory table even without a geography dimension or
        ' filter. Every other sender uses the defaults.
        If o_simmix.SenderName = "BarMenuEfectividad" Then
            Call ConstruirT(SelectT, FromT, WhereT, GroupT, True)
        ElseIf o_simmix.SenderName = "Población" Then
            Call ConstruirT(SelectT, FromT, WhereT, GroupT, False, False, o_simmix.SenderName)
        Else
            Call ConstruirT(SelectT, FromT, WhereT, GroupT)
        End If

        SelectP = ""
        FromP = ""
        WhereP = ""
        GroupP = ""

        Call ConstruirP(SelectP, FromP, WhereP, GroupP)


        ' This product test runs after ConstruirG, so its result is the value of medidaMapa that
        ' remains.
        If o_simmix.UserInfo.Product = "galvaliaVO_2012" Then
            medidaMapa = "Transferencias"
        Else
            medidaMapa = "Matriculaciones"
        End If


        ' The copy is taken here so the deletes below reach the cube statement only.
        SelectTmapas = SelectT
        Dim cadenaMarca As String
        Dim marcas() As String
        Dim hayGrupoMarca2 As Boolean
        Dim ii, jj As Integer
        Dim cadenaCase As String, cadenaSelect As String, cadenaFin As String, strMarcas As String
        Dim resultGrupoMarcas As DataTable
        Dim ig, jg As Integer
        Dim cadena As String

        ' Applies when grouping by region name. The first delete removes Chr(158) " RESTO" rows
        ' whose province belongs to the selected regions of the user's network. The second delete
        ' removes RESTO rows whose rnombre is not the name of a region with IDREGION 0.
        If o_simmix.Agrupados.AgrTerritorio = "rnombre" Then
            SelectT += " delete from #tempT "
            SelectT += "where idprov in (select idprov "
            SelectT += "FROM idr_idp_redes_7 "
            SelectT += "WHERE  ID_RED = " & o_simmix.UserInfo.idRed & " and IDREGION in (" & o_simmix.Territorio.Region & ")) " & _
                "and agtr =  '" & Chr(158) & " RESTO' "

            SelectT += "delete from #tempT "
            SelectT += "where rnombre not in (select nombre "
            SelectT += "FROM   region_redes_7 "
            SelectT += "WHERE  ID_RED = " & o_simmix.UserInfo.idRed & " and IDREGION in (0)) " & _
                "and agtr =  '" & Chr(158) & " RESTO' "

        End If


        ' Skeleton of the maps insert. The outer select runs over segmentation, #datosD and a
        ' derived table M whose select list is opened at the end; measure and channel columns are
        ' appended next. Postcodes are left-padded to five digits (801 becomes '00801'), and
        ' Matricul is sum(mmes*split).
        sqlMapas =
            SelectTmapas & "insert into administracionOnline.dbo.usrDatosMapas " &
            "select " &
            "'" & o_simmix.UserInfo.Product & "'," &
            "'" & o_simmix.UserInfo.IdUnico & "', " &
            "mercado, " &
            "seg, " &
            "subseg, " &
            "marca, " &
            "nprov, " &
            "T.nmuni, " &
            "RIGHT('00000'+CAST(T.cpost AS VARCHAR(5)),5) as cpost, " &
            " CONVERT( FLOAT, SUM(mmes * split)) AS Matricul " &
          " from SEG_ID_SEGMENTACIONES,#datosD datos, " &
          "(Select PRICARID,idprov,nmuni ,cpost ,fecha, "

        ' When grouping by brand, the plain "marca," column becomes the CASE from
        ' ConstruirSelectG. That text ends with its own comma, so the select list stays valid, and
        ' brands not listed become '{RESTO}'.
        If o_simmix.Agrupados.AgrProducto = "marca" Then
            cadena = ConstruirSelectG("Marca")
            sqlMapas = sqlMapas.Replace("marca,", cadena)
        Else
            ' The first user brand group whose name appears anywhere in a cube axis (a substring
            ' test) switches the brand column to a CASE built from that user's group rows. Double
            ' quotes in each "Sel" text are turned into single quotes before concatenation, and
            ' every occurrence of "marca" in sqlMapas is replaced with the CASE text.
            If o_simmix.UserInfo.GruposMarcas <> "" Then
                marcas = o_simmix.UserInfo.GruposMarcas.Split(","c)
                hayGrupoMarca2 = False
                For jj = 0 To marcas.Length - 1
                    If o_simmix.Cubo.CuboV.Contains(marcas(jj)) OrElse o_simmix.Cubo.CuboH.Contains(marcas(jj)) OrElse o_simmix.Cubo.CuboF.Contains(marcas(jj)) Then
                        hayGrupoMarca2 = True
                        strMarcas = marcas(jj).ToString
                        Exit For
                    End If
                Next

                If hayGrupoMarca2 = True Then
                    cadenaMarca = ""
                    cadenaCase = ""
                    cadenaSelect = ""
                    cadenaFin = ""
                    cadenaCase = "marca=CASE "
                    cadenaFin = "ELSE  '" & Chr(158) & " RESTO' END"
                    resultGrupoMarcas = m_usrGruposMarcas.getGrupoMarcas(o_simmix.UserInfo.IdUser, o_simmix.UserInfo.Product, o_simmix.UserInfo.DataBase, "")
                    For ig = 0 To resultGrupoMarcas.Rows.Count - 1
                        cadenaSelect = cadenaSelect + resultGrupoMarcas.Rows(ig)("Sel").ToString().Replace("""", "'")
                    Next
                    If cadenaSelect <> "" Then
                        cadenaMarca = cadenaCase + cadenaSelect + cadenaFin
                    End If
                    sqlMapas = sqlMapas.Replace("marca", cadenaMarca)
                End If
            End If
        End If

        ' The inner M select sums mmes only for registrations or used-vehicle measures; the outer
        ' Matricul reads m's mmes through the unqualified column name.
        If InformesSIMMIXHelper.is_Matricul(o_simmix, "") Or InformesSIMMIXHelper.is_VO(o_simmix, "") Then
            sqlMapas &= "sum(mmes) as mmes,"
        End If

        ' The channel column in M comes from the brand's own channel expression when
        ' UsarCanalesMarca is on and one is configured; otherwise it comes from CAN.canales.
        If o_simmix.UserInfo.UsarCanalesMarca _
            AndAlso o_simmix.UserInfo.CanalesMarca.Length > 0 Then
            sqlMapas &= o_simmix.UserInfo.CanalesMarca & " as canales,"
        Else
            sqlMapas &= "can.canales,"
        End If
        ' Every appended column ends in a comma, so the last character is cut before FROM is
        ' added.
        sqlMapas = Microsoft.VisualBasic.Left(sqlMapas, Len(sqlMapas) - 1)
        sqlMapas &= " from matrix_s "

        ' CAN lists the channel, subchannel and renting rows for the current product. The WHERE
        ' text that follows joins it to matrix_s on channel, subchannel and TIPO_DATO.
        sqlMapas &= ",(select CANAL as CANALES," & _
            "SUBCANAL,DESGSUBCANAL,RENTING " & _
            "from administracionOnline.dbo.CANAL_SUBCANAL " & _
            "where product='" & o_simmix.UserInfo.Product & "') CAN "

        ' SelectM still contains nmuni or cpost only when ConstruirM kept them (network data or
        ' municipality/postcode detail). In that case M and the outer query group by municipality
        ' and postcode as well.
        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then

            If o_simmix.UserInfo.UsarCanalesMarca _
                AndAlso o_simmix.UserInfo.CanalesMarca.Length > 0 Then
                ' WhereM still holds the table token, and the maps query always reads matrix_s, so
                ' the token is resolved here. The inner GROUP BY must repeat the same channel
                ' expression used in the select list.
                sqlMapas &= WhereM.Replace("STR*TABLAMATRIX*STR", "matrix_s") &
                    " AND CAN.CANALES=matrix_s.CANALES AND " &
                    "CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND " &
                    "CAN.RENTING =matrix_s.TIPO_DATO   " &
                    "group by PRICARID ,fecha,idprov ,nmuni ,cpost," &
                    o_simmix.UserInfo.CanalesMarca & " ) M,"
            Else
                sqlMapas &= WhereM.Replace("STR*TABLAMATRIX*STR", "matrix_s") &
                    " AND CAN.CANALES=matrix_s.CANALES AND " &
                    "CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND " &
                    "CAN.RENTING =matrix_s.TIPO_DATO   " &
                    "group by PRICARID ,fecha,idprov ,nmuni ,cpost,can.canales ) M,"
            End If

            ' #tempT T supplies province names and split. WhereG joins it to M on idprov (and on
            ' nmuni and cpost when those are kept), and the outer GROUP BY lists every
            ' non-aggregated column.
            sqlMapas &= " #tempT T " &
                WhereG &
                " group by mercado,seg,subseg,marca,nprov,T.nmuni,T.cpost"
        Else

            If o_simmix.UserInfo.UsarCanalesMarca _
                AndAlso o_simmix.UserInfo.CanalesMarca.Length > 0 Then
                sqlMapas &= WhereM.Replace("STR*TABLAMATRIX*STR", "matrix_s") &
                    " AND CAN.CANALES=matrix_s.CANALES AND " &
                    "CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND " &
                    "CAN.RENTING =matrix_s.TIPO_DATO   " &
                    "group by PRICARID ,fecha,idprov," &
                    o_simmix.UserInfo.CanalesMarca & " ) M,"
            Else
                sqlMapas &= WhereM.Replace("STR*TABLAMATRIX*STR", "matrix_s") &
                    " AND CAN.CANALES=matrix_s.CANALES AND " &
                    "CAN.DESGSUBCANAL=matrix_s.SUBCANAL AND " &
                    "CAN.RENTING =matrix_s.TIPO_DATO   " &
                    "group by PRICARID ,fecha,idprov,can.canales ) M,"
            End If

            ' Province-level variant: M is grouped without municipality and postcode, and the
            ' outer rows stop at nprov.
            sqlMapas += " #tempT T " &
                WhereG &
                " group by mercado,seg,subseg,marca,nprov"


        End If

        Dim cadena1 As String

        ' Removes every ",fecha" so the maps rows add up the whole period. For example, "group by
        ' PRICARID ,fecha,idprov" becomes "group by PRICARID ,idprov", and the date also leaves
        ' M's select list.
        cadena1 = Replace(sqlMapas, ",fecha", "", 1, -1)
        sqlMapas = cadena1


        ' Joins one test per count measure with "or", then cuts the final "or ". For example, "
        ' Having sum(mmes)<>0 or sum(mmesa)<>0 or " becomes " Having sum(mmes)<>0 or sum(mmesa)<>0
        ' ". With no measure the text reverts to "".
        SqlHaving = " Having "

        If InformesSIMMIXHelper.is_Matricul(o_simmix, "") Or InformesSIMMIXHelper.is_VO(o_simmix, "") Then
            SqlHaving &= "sum(mmes)<>0 or "
        End If


        If is_Matr_aa(o_simmix) Or is_VO_aa(o_simmix) Then
            SqlHaving &= "sum(mmesa)<>0 or "
        End If

        If SqlHaving <> " Having " Then
            SqlHaving = Left(SqlHaving, Len(SqlHaving) - 3)
        Else
            SqlHaving = ""
        End If

        ' Without a territory script there is no #tempT, so the T join condition is taken out of
        ' WhereG before the cube text is built.
        If SelectT = "" Then
            WhereG = WhereG.Replace(" and t.idprov=m.idprov ", "")

            sqlCubo = SelectEfectividad & SelectG &
                " from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M"
            ' Each lookup over administracionOnline.dbo.claves is joined through conditions that
            ' ConstruirG already placed in WhereG: SERV.ID with m.servicio, CLSMAT.ID with
            ' m.clsmat, and ACTIV.ID with m.pfpj. The alias added here and that condition must
            ' stay in step.
            If is_Servicio(o_simmix) Then
				sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='{0}' and clave='SERVICIO') SERV ",
							o_simmix.UserInfo.Product)
			End If

            If is_TipoMatricula(o_simmix) Then
				sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='{0}' and clave='CLAVE') CLSMAT ",
							o_simmix.UserInfo.Product)
			End If

            If is_Actividad(o_simmix) Then
				sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='{0}' and clave='PFPJ') ACTIV ",
							o_simmix.UserInfo.Product)
			End If

			' When none of the three lookups applies, the same FROM text is rebuilt with a
			' trailing space, the same result as the first assignment.
			If Not is_Servicio(o_simmix) And Not is_TipoMatricula(o_simmix) And Not is_Actividad(o_simmix) Then
				sqlCubo = SelectEfectividad & SelectG &
					" from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M "
			End If

			' The tail follows a fixed order: join conditions and filters, GROUP BY, HAVING, then
			' the effectiveness group text.
			sqlCubo &= WhereG & GroupG & SqlHaving & GroupEfectividad

            ' Average fuel spend wraps the cube in an outer select that left-joins fuelprices on
            ' fuel and on the year and month of fecha. pricex is price*TotalConsumo, and 0 when no
            ' price row matches. This is why ConstruirG forces fuel and a monthly fecha into the
            ' select.
            If is_GastoMedioMed(o_simmix) Then
                sqlCubo = "select *,isnull(price*TotalConsumo*1.0,0) as pricex from ( " & sqlCubo &
                    ") t1 left join administracionOnline.dbo.fuelprices f on t1.fuel=f.fuel and year(t1.fecha)=year(f.fechafuelprice) and month(t1.fecha)=month(f.fechafuelprice)"
            End If
        Else
            ' The #tempT creation script comes first in the same batch, so the table exists when
            ' the select joins it. The effectiveness text then refers to municipality and postcode
            ' through a. instead of m.
            sqlCubo = SelectT & " "

            If SelectEfectividad.Length > 0 _
                Then SelectEfectividad = SelectEfectividad.Replace("m.nmuni", "a.nmuni")
            If GroupEfectividad.Length > 0 _
                Then GroupEfectividad = GroupEfectividad.Replace("m.nmuni", "a.nmuni")

            If SelectEfectividad.Length > 0 _
                Then SelectEfectividad = SelectEfectividad.Replace("m.cpost", "a.cpost")
            If GroupEfectividad.Length > 0 _
                Then GroupEfectividad = GroupEfectividad.Replace("m.cpost", "a.cpost")

            ' Same average-spend wrapper as the path without territory, with #tempT T added to the
            ' FROM list.
            If is_GastoMedioMed(o_simmix) Then
                sqlCubo &= "select *,isnull(price*TotalConsumo*1.0,0) as pricex from ( "
				sqlCubo &= SelectEfectividad & SelectG &
					" from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M, #tempT T "
				If is_Servicio(o_simmix) Then
					sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='{0}' and clave='SERVICIO') SERV ",
								o_simmix.UserInfo.Product)
				End If

				If is_TipoMatricula(o_simmix) Then
					sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='{0}' and clave='CLAVE') CLSMAT ",
								o_simmix.UserInfo.Product)
				End If

				If is_Actividad(o_simmix) Then
					sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='{0}' and clave='PFPJ') ACTIV ",
								o_simmix.UserInfo.Product)
				End If
				sqlCubo &= WhereG & GroupG & SqlHaving & GroupEfectividad
                sqlCubo &= ") t1 left join administracionOnline.dbo.fuelprices f on t1.fuel=f.fuel and year(t1.fecha)=year(f.fechafuelprice) and month(t1.fecha)=month(f.fechafuelprice)"
            Else
                sqlCubo &= SelectEfectividad & SelectG &
                    " from SEG_ID_SEGMENTACIONES,#datosD datos, (" & SelectM & ") M, #tempT T "
				If is_Servicio(o_simmix) Then
					sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as servicio FROM administracionOnline.dbo.claves where Producto='{0}' and clave='SERVICIO') SERV ",
								o_simmix.UserInfo.Product)
				End If

				If is_TipoMatricula(o_simmix) Then
					sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as clsmat FROM administracionOnline.dbo.claves where Producto='{0}' and clave='CLAVE') CLSMAT ",
								o_simmix.UserInfo.Product)
				End If

				If is_Actividad(o_simmix) Then
					sqlCubo = sqlCubo & String.Format(",(SELECT Id,Tipo as pfpj FROM administracionOnline.dbo.claves where Producto='{0}' and clave='PFPJ') ACTIV ",
								o_simmix.UserInfo.Product)
				End If
				sqlCubo &= WhereG & GroupG & SqlHaving & GroupEfectividad
            End If
        End If

		' Accumulated views append a UNION ALL half. It repeats the query from the start of the
		' accumulation period to the end date, with constant period labels, and its GROUP BY has
		' no fecha, so each group collapses to one row.
		If is_Acumulado(o_simmix, False) Or is_AcumuladoJapones(o_simmix, False) Then
            Dim cadenaTemp As String = ""
            ' #tempT is joined again only when a territory script exists and SelectT is not merely
            ' the alias text.
            If SelectT <> "" AndAlso SelectT <> " #tempT T " Then
                cadenaTemp = ", #tempT T "
            End If
            ' The accumulation normally starts on January 1 of the end year. For the fiscal
            ' ("japonés") variant it starts on April 1: with year Y and end month 2, f_nueva is
            ' (Y-1)&"0401"; with end month 6 it is Y&"0401".
            f_nueva = o_simmix.Consulta.SelAñoHasta & "0101"

            If is_AcumuladoJapones(o_simmix, False) Then

                If (o_simmix.Consulta.SelMesHasta < 4) Then
                    f_nueva = (o_simmix.Consulta.SelAñoHasta - 1) & "0401"
                Else
                    f_nueva = o_simmix.Consulta.SelAñoHasta & "0401"
                End If
            End If


            ' Replace with count 1 moves only the first "between '<start>'", which is the date
            ' range ConstruirM wrote into M's WHERE.
            SelectM = "(" & SelectM & ") M "
            SelectM2 = Replace(SelectM, _
                    "between '" & o_simmix.Consulta.FechaDesdeFormat2 & "'", _
                    "between '" & f_nueva & "'", 1, 1)

            ' Acumulado multipais
            If o_simmix.Agrupados.AgrTerritorio <> "" Then SelectG_Acum = SelectG_Acum & ",agtr "
            ' FiN Acumulado multipais

            sqlCubo &= " union all "
            ' In the GROUP BY, the used-vehicle age CASE contains ",fecha" inside its DATEADD. It
            ' is therefore swapped for a placeholder, every other ",fecha" is removed, and the
            ' CASE is put back intact.
            If is_GastoMedioMed(o_simmix) Then
                sqlCubo &= "select *,isnull(price*TotalConsumo*1.0,0) as pricex from ( "
                sqlCubo &= SelectG_Acum
                sqlCubo &= " from SEG_ID_SEGMENTACIONES,#datosD datos," &
                                SelectM2 &
                                cadenaTemp &
                                WhereG &
                            Replace(Replace(Replace(GroupG, "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,", "ABCDEFGHIJ,") _
                                    , ",fecha", "") _
                                    , "ABCDEFGHIJ,", "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,") &
                               SqlHaving
                sqlCubo &= ") t2 left join administracionOnline.dbo.fuelprices f on t2.fuel=f.fuel and year(t2.fecha)=year(f.fechafuelprice) and month(t2.fecha)=month(f.fechafuelprice)"
            Else
                ' Same accumulated half without the fuel-price wrapper; this form ends the
                ' statement with a semicolon.
                sqlCubo &= SelectG_Acum &
                            " from SEG_ID_SEGMENTACIONES,#datosD datos," &
                                SelectM2 &
                                cadenaTemp &
                                WhereG &
                            Replace(Replace(Replace(GroupG, "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,", "ABCDEFGHIJ,") _
                                    , ",fecha", "") _
                                    , "ABCDEFGHIJ,", "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,") &
                            SqlHaving & ";"

            End If

        End If

        ' Puts the #datosD creation at the front of the cube batch. The datos table is not
        ' qualified, so it depends on the USE in getDataTableFromSimmixModel.
        queryMapas = ""
        queryMapas = "select * into #datosD from datos "
        queryMapas = queryMapas & o_simmix.UserInfo.strUpdateModelos

        sqlCubo = queryMapas & sqlCubo

        ' The value computed for the end month is overwritten before use. anioMes(1) is the start
        ' year followed by a two-digit month, for example year Y and month 3 give Y&"03".
        Dim anioMes(1) As Long
        Dim strMes As String
        If o_simmix.Consulta.SelMesHasta < 10 Then
            strMes = "0" & o_simmix.Consulta.SelMesHasta
        Else
            strMes = o_simmix.Consulta.SelMesHasta
        End If
        anioMes(0) = o_simmix.UserInfo.fechaFinAñoMovil

        If o_simmix.Consulta.SelMesDesde < 10 Then
            strMes = "0" & o_simmix.Consulta.SelMesDesde
        Else
            strMes = o_simmix.Consulta.SelMesDesde
        End If
		anioMes(1) = o_simmix.Consulta.SelAñoDesde & strMes

		Dim sSubstitucion As String = ""
        ' For sales-only queries, the first matrix table name found is replaced by the sales table
        ' [bbddVentas].dbo.Ventas_<MarcasVentas>. The jump to Salir2 skips every later table
        ' rewrite.
        If o_simmix.Ventas Then 'Cuando la consulta sólo es de Ventas las tablas requeridas poseerán las ventas
            sSubstitucion = "" & _
                        "[" & o_simmix.UserInfo.bbddVentas & "].dbo." & _
                        "Ventas" & _
                        "_" & _
                        o_simmix.UserInfo.MarcasVentas & _
                        ""
            ' Longer names are tested first because InStr on "matrix_s" also matches "matrix_sm"
            ' and "matrix_sp", and "matrix" matches all of them. Reordering the tests would pick
            ' the wrong table.
            If InStr(1, sqlCubo, "matrix_sm") Then
                sqlCubo = sqlCubo.Replace("matrix_sm", sSubstitucion)
                o_simmix.UserInfo.tableQuery = "matrix_asm"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_sp") Then
                sqlCubo = sqlCubo.Replace("matrix_sp", sSubstitucion)
                o_simmix.UserInfo.tableQuery = "matrix_asp"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_s") Then
                sqlCubo = sqlCubo.Replace("matrix_s", sSubstitucion)
                o_simmix.UserInfo.tableQuery = "matrix_as"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_m") Then
                sqlCubo = sqlCubo.Replace("matrix_m", sSubstitucion)
                o_simmix.UserInfo.tableQuery = "matrix_am"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_p") Then
                sqlCubo = sqlCubo.Replace("matrix_p", sSubstitucion)
                o_simmix.UserInfo.tableQuery = "matrix_ap"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix") Then
                sqlCubo = sqlCubo.Replace("matrix", sSubstitucion)
                o_simmix.UserInfo.tableQuery = "matrix_a"
                GoTo Salir2
            End If
        End If

        ' When the query start is within 100 of fechaFinAñoMovil (less than one year apart for
        ' yyyymm numbers), the matching 'a' table is used instead; matrix_sm becomes matrix_asm,
        ' and so on.
        If (anioMes(0) - anioMes(1)) < 100 Then 'Si la fecha de la consulta coincide con un trimestre con datos en las tablas
            If InStr(1, sqlCubo, "matrix_sm") Then 'matrix_as/asp/asm/am/ap
                sqlCubo = sqlCubo.Replace("matrix_sm", "matrix_asm")
                o_simmix.UserInfo.tableQuery = "matrix_asm"
                GoTo Salir
            ElseIf InStr(1, sqlCubo, "matrix_sp") Then
                sqlCubo = sqlCubo.Replace("matrix_sp", "matrix_asp")
                o_simmix.UserInfo.tableQuery = "matrix_asp"
                GoTo Salir
            ElseIf InStr(1, sqlCubo, "matrix_s") Then
                sqlCubo = sqlCubo.Replace("matrix_s", "matrix_as")
                o_simmix.UserInfo.tableQuery = "matrix_as"
                GoTo Salir
            ElseIf InStr(1, sqlCubo, "matrix_m") Then
                sqlCubo = sqlCubo.Replace("matrix_m", "matrix_am")
                o_simmix.UserInfo.tableQuery = "matrix_am"
                GoTo Salir
            ElseIf InStr(1, sqlCubo, "matrix_p") Then
                sqlCubo = sqlCubo.Replace("matrix_p", "matrix_ap")
                o_simmix.UserInfo.tableQuery = "matrix_ap"
                GoTo Salir
            ElseIf InStr(1, sqlCubo, "matrix") Then
                sqlCubo = sqlCubo.Replace("matrix", "matrix_a")
                o_simmix.UserInfo.tableQuery = "matrix_a"
                GoTo Salir
            End If
        End If

        ' The label only serves as a join point: both after the 'a' rewrite and when no rewrite
        ' applied, control continues with the bastidor check that follows.
        If o_simmix.UserInfo.defSubcanalesEmpresa Then
Salir:
		End If



        ' Bastidor queries and companies with their own subchannel definitions cannot use the
        ' province or brand-level tables. The first matching name is therefore mapped back: _p and
        ' _m to matrix, _sp and _sm to matrix_s, _ap and _am to matrix_a, _asp and _asm to
        ' matrix_as.
        If is_Bastidor(o_simmix) Or o_simmix.UserInfo.defSubcanalesEmpresa Then
            If InStr(1, sqlCubo, "matrix_p") Then
                sqlCubo = sqlCubo.Replace("matrix_p", "matrix")
                o_simmix.UserInfo.tableQuery = "matrix"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_m") Then
                sqlCubo = sqlCubo.Replace("matrix_m", "matrix")
                o_simmix.UserInfo.tableQuery = "matrix"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_sp") Then
                sqlCubo = sqlCubo.Replace("matrix_sp", "matrix_s")
                o_simmix.UserInfo.tableQuery = "matrix_s"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_sm") Then
                sqlCubo = sqlCubo.Replace("matrix_sm", "matrix_s")
                o_simmix.UserInfo.tableQuery = "matrix_s"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_ap") Then
                sqlCubo = sqlCubo.Replace("matrix_ap", "matrix_a")
                o_simmix.UserInfo.tableQuery = "matrix_a"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_am") Then
                sqlCubo = sqlCubo.Replace("matrix_am", "matrix_a")
                o_simmix.UserInfo.tableQuery = "matrix_a"
                GoTo Salir2

            ElseIf InStr(1, sqlCubo, "matrix_asp") Then
                sqlCubo = sqlCubo.Replace("matrix_asp", "matrix_as")
                o_simmix.UserInfo.tableQuery = "matrix_as"
                GoTo Salir2
            ElseIf InStr(1, sqlCubo, "matrix_asm") Then
                sqlCubo = sqlCubo.Replace("matrix_asm", "matrix_as")
                o_simmix.UserInfo.tableQuery = "matrix_as"
                GoTo Salir2
            End If
        End If

' Every rewrite path meets here; isMapa picks sqlMapas or sqlCubo. A permission failure skips
' straight to final with "".
Salir2:
        If isMapa Then
            sql = sqlMapas
        Else
            sql = sqlCubo
        End If
final:
        Return sql
    End Function

    ''' <summary>
    ''' Fills SelectG, WhereG and GroupG in that order of dependence. Dimension columns come from
    ''' ConstruirSelectGFromDimensiones, measure columns are put first, then time columns, then join
    ''' conditions and product filters go into WhereG. SelectG_Acum gets its fixed-label copy when
    ''' an accumulated dimension is present.
    ''' </summary>
    Private Sub ConstruirG(ByVal MatrizDim As System.Array _
        , ByRef SelectG As String _
        , ByRef WhereG As String _
        , ByRef GroupG As String _
        , ByRef SelectGPob As String _
        , ByRef GroupGPob As String)

        ' GroupG starts as "group by " so that, when nothing is grouped, trimming one character
        ' leaves exactly "group by" for the agtr check at the end.
        SelectG = ""
        WhereG = ""
        GroupG = "group by "

        ' Appends the non-time dimension columns into SelectG and GroupG, which are the same
        ' storage as these parameters.
        ConstruirSelectGFromDimensiones(MatrizDim)

        Dim i As Integer
        Dim SelectG2 As New Text.StringBuilder()

        ' strCampos is "mmes" for any registrations, used-vehicle or sales measure. Every weighted
        ' total below multiplies a per-unit value by that count.
        Dim strCampos As String = ""
        If is_Matricul(o_simmix, "") _
            Or is_Matr_aa(o_simmix) _
                Then
            strCampos = "mmes"
        End If

        If is_VO(o_simmix, "") _
           Or is_VO_aa(o_simmix) _
                Then
            strCampos = "mmes"
        End If

        If is_Ventas(o_simmix, "") _
           Or is_Ventas_aa(o_simmix) _
                Then
            strCampos = "mmes"
        End If

        ' Each average measure sums value times count here; the ratio to total units is worked out
        ' after the query. The *x aliases (cvx, facturax and others) are averages already computed
        ' per M row by ConstruirM.
        If is_CilindradaMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(cc*m." & strCampos & "str%TERRstr)) as cc,")
        End If
        If is_PotenciaMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(cv*m." & strCampos & "str%TERRstr)) as cvx,")
        End If
        If is_PotenciaKWMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(ADIC1*m." & strCampos & "str%TERRstr)) as cvKWx,")
        End If
        If is_PesoMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(peso*m." & strCampos & "str%TERRstr)) as peso,")
        End If
        If is_BatallaMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(batalla*m." & strCampos & "str%TERRstr)) as batalla,")
        End If
        If is_PMAMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(pma*m." & strCampos & "str%TERRstr)) as pma,")
        End If
        If is_PrecioMed(o_simmix) _
            Or is_ValorEurosMed(o_simmix) _
                Then
            SelectG2.Append("CONVERT(BIGINT,sum(prx*" & strCampos & "str%TERRstr)) as facturax,")
        End If

        If is_PromocionMed(o_simmix) _
            Or is_InvPromocMed(o_simmix) _
            Or is_PrecioAjustado(o_simmix) _
            Or is_ValorAjustado(o_simmix) _
                Then
            SelectG2.Append("sum(pmx*" & strCampos & "str%TERRstr) as invprmc,")
        End If

        ' Emissions contribute two totals: raw emissions times count, and the M-level weighted CO2
        ' average (Co2x) times count.
        If is_EmisionesMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(float,sum(emisiones*m." & strCampos & "str%TERRstr)) as emi,")
            SelectG2.Append("CONVERT(float,sum(Co2x*m." & strCampos & "str%TERRstr)) as TotalCo2,")

        End If

        If is_EficienciaMed(o_simmix) _
            Then
            SelectG2.Append("CONVERT(float,sum(Efix*" & strCampos & "str%TERRstr)) as TotalEfi,")
        End If
        If is_PrecioVODeclarado(o_simmix) _
            Or is_ValorDeclarado(o_simmix) _
                Then
            SelectG2.Append("CONVERT(BIGINT,sum(prvodecldo*" & strCampos & "str%TERRstr)) as prvodecldox,")
        End If

        If is_Km(o_simmix) _
            Then
            SelectG2.Append("CONVERT(BIGINT,sum(kmVOx*" & strCampos & "str%TERRstr)) as kmx,")
        End If

        ' Fuel consumption is derived from the CO2 total, divided by 26.5 for Diesel rows and by
        ' 23.7 for every other fuel. This is why fuel must be in the grouping, as added further
        ' down.
        If is_ConsumoMed(o_simmix) _
            Or is_GastoMedioMed(o_simmix) Then
            SelectG2.Append("TotalConsumo = case when fuel='Diesel' then CONVERT(float,sum(Co2x*m." & strCampos & "str%TERRstr)/26.5) else CONVERT(float,sum(Co2x*m." & strCampos & "str%TERRstr)/23.7) end,")
        End If

        ' The fuel-price join needs fuel and a month date in every row. When no year or month
        ' dimension is chosen, fecha is rebuilt as the first of the month plus five hours, and
        ' strAnio and strMes are exposed alongside it.
        If is_GastoMedioMed(o_simmix) Then
            'Este hace falta porque sino no me lo incluye. Pero se hace la consulta por diesel y gasolina
            'y el gasto medio es esto el costo por kg que depende del tipo de combustible.
            If Not is_Fuel(o_simmix) Then
                SelectG2.Append("fuel,")
            End If
            If Not is_AñoMes(o_simmix) _
                    And Not is_Mes(o_simmix) _
                    And Not is_Año(o_simmix) _
                    Then
                SelectG2.Append("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes," &
                    "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,")
            End If
        End If

        'Costruimos la SelectG explícitamente
        SelectG = "Select " & SelectG2.ToString & SelectG
        ' For count measures, mmes must be the first column. The leading "Select " is removed, the
        ' total is placed first, and the keyword is put back in front of it.
        If is_Matricul(o_simmix, "") _
            Or is_VO(o_simmix, "") _
            Or is_Ventas(o_simmix, "") _
                Then

            SelectG = Replace(SelectG, "Select ", "")
            If is_Geografia(o_simmix) _
                OrElse hayFiltroGeografia(o_simmix) Then
                If o_simmix.UserInfo.idRed <> "0" _
                    AndAlso contieneDatosRed(o_simmix) Then
                    ' With network data, every row is weighted by its split share. A row with mmes
                    ' 10 in a province whose SPLIT is 25 (split 0.25) contributes 2.5.
                    SelectG = "Select CONVERT(FLOAT,sum(mmes*split)) as mmes," & SelectG
                Else
                    SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
                End If
            Else
                SelectG = "Select CONVERT(FLOAT,sum(mmes)) as mmes," & SelectG
            End If
            ' The population select starts with NULL mmes so its columns line up with SelectG.
            SelectGPob = "Select null as mmes," & SelectGPob
        End If

        If is_Muestras(o_simmix) Then
            SelectG = SelectG & "CONVERT(float,sum(muestras)) as muestras,"
        End If


        ' construirQuery assigns medidaMapa again after this call, and that later value is the one
        ' kept.
        If o_simmix.UserInfo.Product = "galvaliaVO" Then
            medidaMapa = "Transferencias"
        Else
            medidaMapa = "Matriculaciones"
        End If


        ' Same split weighting for the comparison count mmesa, appended after the main count.
        If is_Matr_aa(o_simmix) _
            Or is_VO_aa(o_simmix) _
            Or is_Ventas_aa(o_simmix) _
                Then
            If is_Geografia(o_simmix) _
           OrElse hayFiltroGeografia(o_simmix) Then
                If o_simmix.UserInfo.idRed <> "0" _
                    AndAlso contieneDatosRed(o_simmix) Then
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa*split)) as mmesa,"
                Else
                    SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
                End If
            Else
                SelectG = SelectG & "CONVERT(FLOAT,sum(mmesa)) as mmesa,"
            End If
        End If

        ' Each population measure in CuboM adds a NULL column to SelectG and a real sum to
        ' SelectGPob, keeping the two lists aligned. Entries must match exactly, quotes included,
        ' such as "'Pob.2'".
        If is_CuboPoblacion(o_simmix) Then
            Dim v As String
            Dim arrCuboM() As String = Split(o_simmix.Cubo.CuboM, ",")
            For Each v In arrCuboM
                Select Case v
                    Case "'Pob'"
                        SelectG = SelectG & "NULL as Pob,"
                        SelectGPob = SelectGPob & "CONVERT(FLOAT,sum(Pob)) as Pob,"
                    Case "'Pob.1'"
                        SelectG = SelectG & "NULL as Pob1,"
                        SelectGPob = SelectGPob & "CONVERT(FLOAT,sum(Pob1)) as Pob1,"
                    Case "'Pob.2'"
                        SelectG = SelectG & "NULL as Pob2,"
                        SelectGPob = SelectGPob & "CONVERT(FLOAT,sum(Pob2)) as Pob2,"
                    Case "'Pob.3'"
                        SelectG = SelectG & "NULL as Pob3,"
                        SelectGPob = SelectGPob & "CONVERT(FLOAT,sum(Pob3)) as Pob3,"
                    Case "'Pob.4'"
                        SelectG = SelectG & "NULL as Pob4,"
                        SelectGPob = SelectGPob & "CONVERT(FLOAT,sum(Pob4)) as Pob4,"
                    Case "'Pob.5'"
                        SelectG = SelectG & "NULL as Pob5,"
                        SelectGPob = SelectGPob & "CONVERT(FLOAT,sum(Pob5)) as Pob5,"
                    Case Else

                End Select
            Next
        End If

        ' The fixed joins link datos, segmentation (filtered by idSeg) and M on PRICARID. Anything
        ' already in WhereG, such as the bastidor brand filter added while reading dimensions, is
        ' kept after them and must begin with " and".
        If WhereG.Length > 0 Then WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & o_simmix.UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID " & WhereG
        If WhereG.Length <= 0 Then WhereG = "where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & o_simmix.UserInfo.idSeg & "  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID "


		' Each condition references the alias that construirQuery adds to the FROM list for that
		' lookup.
		If is_Servicio(o_simmix) Then
			WhereG = WhereG & "AND convert(tinyint, SERV.ID) = m.servicio "
		End If

		If is_TipoMatricula(o_simmix) Then
			WhereG = WhereG & "AND CLSMAT.ID=m.clsmat "
		End If

		If is_Actividad(o_simmix) Then
			WhereG = WhereG & "AND ACTIV.ID=m.pfpj "
		End If



		' Consumption and spend rows must be grouped by fuel even when fuel is not a dimension.
		' Spend without a year or month dimension also groups by month.
		If is_GastoMedioMed(o_simmix) _
                Or is_ConsumoMed(o_simmix) Then
            If Not is_Fuel(o_simmix) Then GroupG = GroupG & "fuel,"
            If is_GastoMedioMed(o_simmix) _
                And Not is_AñoMes(o_simmix) _
                And Not is_Mes(o_simmix) _
                And Not is_Año(o_simmix) _
                Then
                GroupG = GroupG & "YEAR(fecha),MONTH(fecha),"
            End If
        End If

        ' Each branch ends with "and " so that the product filters below can be appended directly;
        ' the last connector is cut at the end. Municipality and postcode join conditions are
        ' added only when M keeps those columns.
        If is_Geografia(o_simmix) _
           OrElse hayFiltroGeografia(o_simmix) Then
            If o_simmix.UserInfo.redes _
                AndAlso o_simmix.UserInfo.idRed <> "0" _
                AndAlso contieneDatosRed(o_simmix) Then
                WhereG = WhereG & " and t.idprov=m.idprov " &
                    "and t.nmuni=m.nmuni " &
                    "and t.cpost=m.cpost " &
                    "and "
            ElseIf incluirMuniCp(o_simmix) Then
                WhereG = WhereG & " and t.idprov=m.idprov " &
                    "and t.nmuni=m.nmuni " &
                    "and t.cpost=m.cpost " &
                    "and "
            Else
                WhereG = WhereG & " and t.idprov=m.idprov " &
                "and "
            End If
        Else
            WhereG = WhereG & " and "
        End If

        Dim iDimAño, iDimMes As Integer

        iDimAño = 0
        iDimMes = 0

        Dim f_desde As New Fecha
        Dim f_hasta As New Fecha

        f_desde.strString = o_simmix.Consulta.FechaDesde
        f_hasta.strString = o_simmix.Consulta.FechaHasta

        Dim iAño_Desde As String = o_simmix.Consulta.SelAñoDesde
        Dim iAño_Hasta As String = o_simmix.Consulta.SelAñoHasta
        Dim iMes_Desde As Integer = o_simmix.Consulta.SelMesDesde
        Dim mesFin As Integer = o_simmix.Consulta.SelMesHasta
        Dim mesInicio As String

        ' mesInicio labels the accumulated range, for example "Jan-Jun" for end month 6, or
        ' "Apr-Jun" for the fiscal variant. SelMesHasta must be from 1 to 12, or the array index
        ' fails.
        mesInicio = "Jan-"
        If is_AcumuladoJapones(o_simmix, False) Then
            mesInicio = "Apr-"
        End If

        Dim meses() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}

        mesInicio &= meses(mesFin - 1)

        Dim dimension As String
        For i = 0 To UBound(MatrizDim)

            dimension = MatrizDim(i).ToString

            Select Case dimension
                Case "'Trimestre + Mes'",
                    "'Mes + Semana'",
                    "'Semana + Dia'",
                    "'Dia'"
                    ' fecha is added once for all the fine-grained time dimensions. It is skipped
                    ' when the spend branch above has already put the rebuilt fecha into the
                    ' select.
                    If iDimMes = 0 _
                        AndAlso Not (is_GastoMedioMed(o_simmix) _
                                    And Not is_AñoMes(o_simmix) _
                                    And Not is_Mes(o_simmix) _
                                    And Not is_Año(o_simmix)) _
                                        Then
                        SelectG = SelectG & "fecha,"
                        GroupG = GroupG & "fecha,"
                    End If
                    iDimMes = 1
                ' The detail half shows each month as "mm Mon": style 105 gives dd-mm-yyyy,
                ' SUBSTRING(…,4,2) takes the month, and DATENAME adds the name, so June shows as
                ' "06" plus the session's month name. The accumulated half shows constant labels
                ' such as "Jan-Jun" and the end year.
                Case "'Acumulado'", "'Acum. japonés'"

                    Dim sSelMesAcumMin As String = "cast('" & mesInicio & "' as char) as strMes,"
                    Dim sSelAñoAcumMax As String = "cast('" & iAño_Hasta & "' as char) as strAnio,"
                    Dim sSelMesAcumCorrecto As String = "(SUBSTRING(CONVERT(VARCHAR(10), fecha, 105), 4,2)+' '+left(DATENAME(MM, fecha),3))" & "  as strMes, " & " cast(year(fecha) as char) as strAnio,"
                    If is_GastoMedioMed(o_simmix) _
                            And Not is_AñoMes(o_simmix) _
                            And Not is_Mes(o_simmix) _
                            And Not is_Año(o_simmix) Then
                        ' For spend without year or month, the strAnio and strMes columns added
                        ' earlier are replaced in place, so no second pair is appended.
                        SelectG_Acum = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", sSelMesAcumMin & sSelAñoAcumMax)
                        SelectG = SelectG.Replace("str(YEAR(fecha)) AS strAnio,str(MONTH(fecha)) AS strMes,", sSelMesAcumCorrecto)
                    Else
                        ' Only columns already in SelectG at this moment are copied into
                        ' SelectG_Acum; construirQuery later adds agtr to it when grouping by
                        ' territory.
                        SelectG_Acum = SelectG & sSelMesAcumMin & sSelAñoAcumMax
                        SelectG = SelectG & sSelMesAcumCorrecto
                    End If
                    GroupG = GroupG & "fecha,"
                    If iDimMes = 0 And iDimAño = 0 Then
                        iDimMes = 1
                        iDimAño = 1
                    End If

                ' Year and month dimensions always group by year and month. A first-of-month
                ' fecha, shifted by five hours, is added once: for month 3 the text built is the
                ' four-digit year, then '03', then '01'.
                Case "'Año'", "'Mes'", "'Año + Mes'"
                    Select Case MatrizDim(i).ToString
                        Case "'Año'"
                            SelectG = SelectG & "str(year(fecha)) as strAnio,"
                            GroupG = GroupG & "year(fecha),month(fecha),"
                            If iDimAño = 0 Then
                                SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                iDimAño = 1
                            End If
                        Case "'Mes'"
                            SelectG = SelectG & "str(month(fecha)) as strMes,"
                            GroupG = GroupG & "year(fecha),month(fecha),"
                            If iDimAño = 0 Then
                                SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                                iDimAño = 1
                            End If
                        Case "'Año + Mes'"
                            SelectG = SelectG & "str(year(fecha)) as strAnio,"
                            GroupG = GroupG & "year(fecha),"
                            SelectG = SelectG & "str(month(fecha)) as strMes,"
                            GroupG = GroupG & "month(fecha),"
                            SelectG = SelectG & "dateadd(hh,5,convert(datetime,right('0000'+convert(varchar(4),year(fecha)),4) + RIGHT('00'+convert(varchar(2),month(fecha)),2) + '01')) as fecha ,"
                            If iDimAño = 0 Then
                                iDimAño = 1
                            End If
                    End Select
                ' AnioMes is the text column that ConstruirM creates for the 'Año / Mes'
                ' dimension.
                Case "'Año / Mes'"
                    SelectG = SelectG & "AnioMes,"
                    GroupG = GroupG & "AnioMes,"
                Case "'01 / Mes / Año'"
                    SelectG = SelectG & "convert(date,AnioMes01 ) as AnioMes01,"
                    GroupG = GroupG & "convert(date,AnioMes01 ),"
            End Select
        Next

        'End SELECT.
        If SelectG <> "" Then SelectG = Microsoft.VisualBasic.Left(SelectG, Len(SelectG) - 1)
        If SelectG_Acum IsNot Nothing AndAlso SelectG_Acum <> "" Then SelectG_Acum = Microsoft.VisualBasic.Left(SelectG_Acum, Len(SelectG_Acum) - 1)
        ' Removes the trailing comma from the GROUP BY; an empty "group by " becomes "group by".
        GroupG = Microsoft.VisualBasic.Left(GroupG, Len(GroupG) - 1)

        ' Product filters skip the level chosen in AgrProducto, because that level is handled by
        ' the CASE grouping, which maps unlisted values to '{RESTO}'.
        If o_simmix.Producto.Licencias <> "" Then WhereG = WhereG & " bodytype in(" & o_simmix.Producto.Licencias & ") and "

        If o_simmix.UserInfo.UsarCanalesMarca _
            And Not String.IsNullOrEmpty(o_simmix.UserInfo.CanalesMarca) _
            AndAlso o_simmix.Canales.Canales <> "" Then WhereG = WhereG & " canales in (" & o_simmix.Canales.Canales & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Mercado) AndAlso o_simmix.Agrupados.AgrProducto <> "mercado" Then WhereG = WhereG & " mercado in (" & o_simmix.Producto.Mercado & ") and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.SEG_CC) Then WhereG = WhereG & o_simmix.Producto.SEG_CC & " and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.Seg) AndAlso o_simmix.Agrupados.AgrProducto <> "seg" Then WhereG = WhereG & " SEG_ID_SEGMENTACIONES.seg in (" & o_simmix.Producto.Seg & ") and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.SubSeg) AndAlso o_simmix.Agrupados.AgrProducto <> "subseg" Then WhereG = WhereG & " SEG_ID_SEGMENTACIONES.subseg in (" & o_simmix.Producto.SubSeg & ") and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.Marca) AndAlso o_simmix.Agrupados.AgrProducto <> "marca" Then WhereG = WhereG & " marca in (" & o_simmix.Producto.Marca & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Modelo) AndAlso o_simmix.Agrupados.AgrProducto <> "modelo" Then WhereG = WhereG & " modelo in (" & o_simmix.Producto.Modelo & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.ModelYear) Then WhereG = WhereG & " modelyear in (" & o_simmix.Producto.ModelYear & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.SerieAnio) Then WhereG = WhereG & " serieanio in (" & o_simmix.Producto.SerieAnio & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.SerieMes) Then WhereG = WhereG & " seriemes in (" & o_simmix.Producto.SerieMes & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.BodyType) Then WhereG = WhereG & " bodytype in (" & o_simmix.Producto.BodyType & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Batalla) Then WhereG = WhereG & " batalla in (" & o_simmix.Producto.Batalla & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.NPtas) Then WhereG = WhereG & " nptas in (" & o_simmix.Producto.NPtas & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Traccion) Then WhereG = WhereG & " traccion in (" & o_simmix.Producto.Traccion & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Fuel) Then WhereG = WhereG & " fuel in (" & o_simmix.Producto.Fuel & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.CC) Then WhereG = WhereG & " CC in (" & o_simmix.Producto.CC & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.NumCil) Then WhereG = WhereG & " numcil in (" & o_simmix.Producto.NumCil & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.CV) Then WhereG = WhereG & " CV in (" & o_simmix.Producto.CV & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Cambio) Then WhereG = WhereG & " cambio in (" & o_simmix.Producto.Cambio & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Peso) Then WhereG = WhereG & " peso in (" & o_simmix.Producto.Peso & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.PMA) Then WhereG = WhereG & " pma in (" & o_simmix.Producto.PMA & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Precio) Then WhereG = WhereG & " precio in (" & o_simmix.Producto.Precio & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Promocion) Then WhereG = WhereG & " promocion in (" & o_simmix.Producto.Promocion & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Emisiones) Then WhereG = WhereG & " emisiones in (" & o_simmix.Producto.Emisiones & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Acabados) Then WhereG = WhereG & " acabado in (" & o_simmix.Producto.Acabados & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Version) AndAlso o_simmix.Agrupados.AgrProducto <> "version" Then WhereG = WhereG & " version in (" & o_simmix.Producto.Version & ") and"

        ' Cuts four characters. That removes " and" from endings like ") and", or "and " from
        ' endings like ") and ", leaving only a space.
        WhereG = Microsoft.VisualBasic.Left(WhereG, Len(WhereG) - 4)

        ' Territory grouping adds agtr to both lists, with or without a leading comma depending on
        ' whether anything is already there.
        If o_simmix.Agrupados.AgrTerritorio <> "" Then
            If SelectG.Trim = "Select" Then
                SelectG = SelectG & " agtr"
            Else
                SelectG = SelectG & ",agtr"
            End If
            Dim aliasG_Dim As String = o_simmix.Agrupados.AgrTerritorio
            Dim aliasM_Dim As String
            If o_simmix.Agrupados.AgrTerritorio = "nmuni" _
                Or o_simmix.Agrupados.AgrTerritorio = "cpost" Then
                aliasM_Dim = "m." & o_simmix.Agrupados.AgrTerritorio
            End If

            If GroupG.Trim = "group by" Then
                GroupG = GroupG & " agtr "
            Else
                GroupG = GroupG & ",agtr "
            End If

        End If

    End Sub
    ''' <summary>
    ''' Appends one column per cube dimension to SelectG and GroupG (the SQL expressions) and to
    ''' selectDim and groupDim (the names as seen outside). Time dimensions are left to ConstruirG.
    ''' The caller must clear or set SelectG and GroupG beforehand, since this method only appends.
    ''' </summary>
    Private Sub ConstruirSelectGFromDimensiones(ByVal dimensiones As Array)

        selectDim = ""
        groupDim = ""

        Dim columna As Integer

        For columna = 0 To UBound(dimensiones)

            ' Empty entries, such as the one Split returns for an empty axis list, add nothing.
            If String.IsNullOrEmpty(dimensiones(columna).ToString) Then
            Else
                Select Case dimensiones(columna).ToString
                    Case "'Licencia'"
                        SelectG = SelectG + "bodytype" + ","
                        selectDim = selectDim + "bodytype" + ","
                        GroupG = GroupG + "bodytype" + ","
                        groupDim = groupDim + "bodytype" + ","
                    Case "'Mercado'"
                        ' When this product level is the grouped one, the select uses the CASE
                        ' from ConstruirSelectG while the GROUP BY keeps the raw column.
                        If o_simmix.Agrupados.AgrProducto <> "mercado" Then
                            SelectG = SelectG + "mercado" + ","
                            selectDim = selectDim + "mercado" + ","
                        Else
                            SelectG = SelectG + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                            selectDim = selectDim + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                        End If
                        GroupG = GroupG + "mercado" + ","
                        groupDim = groupDim + "mercado" + ","
                    Case "'Segmento'"
                        If o_simmix.Agrupados.AgrProducto <> "seg" Then
                            SelectG = SelectG + "seg" + ","
                            selectDim = selectDim + "seg" + ","
                        Else
                            SelectG = SelectG + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                            selectDim = selectDim + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                        End If
                        GroupG = GroupG + "seg" + ","
                        groupDim = groupDim + "seg" + ","
                    Case "'SubSegmento'"
                        If o_simmix.Agrupados.AgrProducto <> "subseg" Then
                            SelectG = SelectG + "subseg" + ","
                            selectDim = selectDim + "subseg" + ","
                        Else
                            SelectG = SelectG + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                            selectDim = selectDim + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                        End If
                        GroupG = GroupG + "subseg" + ","
                        groupDim = groupDim + "subseg" + ","
                    Case "'Marca'"
                        If o_simmix.Agrupados.AgrProducto <> "marca" Then
                            SelectG = SelectG + "marca" + ","
                            selectDim = selectDim + "marca" + ","
                        Else
                            SelectG = SelectG + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                            selectDim = selectDim + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                        End If
                        GroupG = GroupG + "marca" + ","
                        groupDim = groupDim + "marca" + ","
                    Case "'Modelo'"
                        If o_simmix.Agrupados.AgrProducto <> "modelo" Then
                            SelectG = SelectG + "modelo" + ","
                            selectDim = selectDim + "modelo" + ","
                        Else
                            SelectG = SelectG + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                            selectDim = selectDim + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                        End If
                        GroupG = GroupG + "modelo" + ","
                        groupDim = groupDim + "modelo" + ","
                    ' The Variante text depends on UserInfo.LevelDataKey. Model+fuel+engine adds
                    ' cc and cv, model+fuel stops at fuel, and any other key adds body type, fuel,
                    ' cc and cv. The GROUP BY repeats the same expression without its alias.
                    Case "'Variante'"
                        Select Case o_simmix.UserInfo.LevelDataKey
                            Case strMODELOFUELMOTOR
                                SelectG = SelectG + "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as 'variante',"
                                selectDim = selectDim + "[variante],"
                                GroupG = GroupG + "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.'),"
                                groupDim = groupDim + "[variante],"
                            Case strMODELOFUEL
                                SelectG = SelectG + "(marca+' '+ modelo+' '+fuel) as 'variante',"
                                selectDim = selectDim + "[variante],"
                                GroupG = GroupG + "(marca+' '+ modelo+' '+fuel),"
                                groupDim = groupDim + "[variante],"
                            Case Else
                                SelectG = SelectG + "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as 'variante',"
                                selectDim = selectDim + "[variante],"
                                GroupG = GroupG + "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.'),"
                                groupDim = groupDim + "[variante],"
                        End Select
                    Case "'Versión'"
                        If o_simmix.Agrupados.AgrProducto <> "version" Then
                            SelectG = SelectG + "version" + ","
                            selectDim = selectDim + "version" + ","
                        Else
                            SelectG = SelectG + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                            selectDim = selectDim + ConstruirSelectG(Replace(dimensiones(columna).ToString, "'", ""))
                        End If
                        GroupG = GroupG + "version" + ","
                        groupDim = groupDim + "version" + ","
                    Case "'Marca / Modelo'"
                        SelectG = SelectG + "(marca+' '+modelo)" + " as 'marca / modelo',"
                        GroupG = GroupG + "(marca+' '+modelo)" + ","
                        selectDim = selectDim + "[marca / modelo]" + ","
                        groupDim = groupDim + "[marca / modelo]" + ","
                    Case "'Marca y Modelo'"
                        SelectG = SelectG + "(marca+' '+modelo)" + " as 'marca y modelo',"
                        GroupG = GroupG + "(marca+' '+modelo)" + ","
                        selectDim = selectDim + "[marca y modelo]" + ","
                        groupDim = groupDim + "[marca y modelo]" + ","
                    Case "'Marca Modelo BT'"
                        SelectG = SelectG + "(marca+' '+modelo+' '+bodytype)" + " as 'Marca Modelo BT',"
                        GroupG = GroupG + "(marca+' '+modelo+' '+bodytype),"
                        selectDim = selectDim + "[Marca Modelo BT],"
                        groupDim = groupDim + "[Marca Modelo BT],"
                    Case "'Mar / Mod / Ver'"
                        SelectG = SelectG + "(marca+' '+modelo+' '+version)" + " as 'marca / modelo / version',"
                        GroupG = GroupG + "(marca+' '+modelo+' '+version)" + ","
                        selectDim = selectDim + "[marca / modelo / version]" + ","
                        groupDim = groupDim + "[marca / modelo / version]" + ","
                    ' Numeric attributes are converted with str() in the select, so they come out
                    ' as text, while some GROUP BY entries keep the raw column.
                    Case "'Serie'", "'Model Year'"
                        SelectG = SelectG + "str(modelyear) as modelyear" + ","
                        GroupG = GroupG + "modelyear" + ","
                        selectDim = selectDim + "modelyear" + ","
                        groupDim = groupDim + "modelyear" + ","
                    Case "'Año Inicial'", "'Año Serie'", "'Año Cese'"
                        SelectG = SelectG + "str(serieanio) as serieanio" + ","
                        GroupG = GroupG + "serieanio" + ","
                        selectDim = selectDim + "serieanio" + ","
                        groupDim = groupDim + "serieanio" + ","

                    Case "'Mes Inicial'", "'Mes Serie'", "'Mes Cese'"
                        SelectG = SelectG + "seriemes" + ","
                        GroupG = GroupG + "seriemes" + ","
                        selectDim = selectDim + "seriemes" + ","
                        groupDim = groupDim + "seriemes" + ","

                    Case "'Body Type'"
                        SelectG = SelectG + "bodytype" + ","
                        GroupG = GroupG + "bodytype" + ","
                        selectDim = selectDim + "bodytype" + ","
                        groupDim = groupDim + "bodytype" + ","
                    Case "'Nº Ptas'", "'Ciclos'"
                        SelectG = SelectG + "str(nptas) as nptas" + ","
                        GroupG = GroupG + "str(nptas)" + ","
                        selectDim = selectDim + "nptas" + ","
                        groupDim = groupDim + "nptas" + ","
                    Case "'Nº Cilindros'"
                        SelectG = SelectG + "str(numcil) as numcil" + ","
                        GroupG = GroupG + "numcil" + ","
                        selectDim = selectDim + "numcil" + ","
                        groupDim = groupDim + "numcil" + ","
                    Case "'Tracción'"
                        SelectG = SelectG + "traccion" + ","
                        GroupG = GroupG + "traccion" + ","
                        selectDim = selectDim + "traccion" + ","
                        groupDim = groupDim + "traccion" + ","
                    Case "'Bastidor'"
                        SelectG = SelectG + "bastidor" + ","
                        GroupG = GroupG + "bastidor" + ","
                        selectDim = selectDim + "bastidor" + ","
                        groupDim = groupDim + "bastidor" + ","
                        ' A bastidor dimension also restricts WhereG to the brands returned by
                        ' getMarcasBastidor. ConstruirG keeps this text behind its fixed join
                        ' conditions.
                        WhereG &= " and marca in (" & getMarcasBastidor(o_simmix) & ") "
                    Case "'Región'"
                        SelectG = SelectG + "rnombre" + ","
                        GroupG = GroupG + "rnombre" + ","
                        selectDim = selectDim + "rnombre" + ","
                        groupDim = groupDim + "rnombre" + ","
                    Case "'Zona'"
                        ' A network level that is also the territory grouping is left out here,
                        ' because ConstruirG adds agtr for it.
                        If o_simmix.Agrupados.AgrTerritorio <> "znombre" Then SelectG = SelectG + "znombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "znombre" Then selectDim = selectDim + "znombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "znombre" Then GroupG = GroupG + "znombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "znombre" Then groupDim = groupDim + "znombre" + ","
                    Case "'Concesión'"
                        If o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then SelectG = SelectG + "cnombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then selectDim = selectDim + "cnombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then GroupG = GroupG + "cnombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then groupDim = groupDim + "cnombre" + ","
                    Case "'Puntos de Venta'"
                        If o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then SelectG = SelectG + "pnombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then selectDim = selectDim + "pnombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then GroupG = GroupG + "pnombre" + ","
                        If o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then groupDim = groupDim + "pnombre" + ","
                    Case "'Cod Concesión'"
                        SelectG = SelectG + "codconcesion" + ","
                        GroupG = GroupG + "codconcesion" + ","
                        selectDim = selectDim + "codconcesion" + ","
                        groupDim = groupDim + "codconcesion" + ","
                    Case "'Cod Punto de Venta'"
                        SelectG = SelectG + "codpv" + ","
                        GroupG = GroupG + "codpv" + ","
                        selectDim = selectDim + "codpv" + ","
                        groupDim = groupDim + "codpv" + ","
                    Case "'Provincia'"
                        SelectG = SelectG + "nprov" + ","
                        GroupG = GroupG + "nprov" + ","
                        selectDim = selectDim + "nprov" + ","
                        groupDim = groupDim + "nprov" + ","
                    ' Municipality and postcode are read from M (m.nmuni, m.cpost), so they are
                    ' only valid when ConstruirM keeps those columns. The postcode is turned into
                    ' text for display.
                    Case "'Municipio'"
                        SelectG = SelectG + "m.nmuni" + ","
                        GroupG = GroupG + "m.nmuni" + ","
                        selectDim = selectDim + "m.nmuni" + ","
                        groupDim = groupDim + "m.nmuni" + ","
                    Case "'Cp'"
                        SelectG = SelectG + "str(m.cpost) as cpost" + ","
                        GroupG = GroupG + "m.cpost" + ","
                        selectDim = selectDim + "str(m.cpost) as cpost" + ","
                        groupDim = groupDim + "m.cpost" + ","
                    Case "'Canales'"
                        SelectG = SelectG + "canales" + ","
                        GroupG = GroupG + "canales" + ","
                        selectDim = selectDim + "canales" + ","
                        groupDim = groupDim + "canales" + ","
                    Case "'Dsg SubCanales'"
                        SelectG = SelectG + "desgsubcanal" + ","
                        GroupG = GroupG + "desgsubcanal" + ","
                        selectDim = selectDim + "desgsubcanal" + ","
                        groupDim = groupDim + "desgsubcanal" + ","
                    Case "'SubCanales'"
                        SelectG = SelectG + "subcanal" + ","
                        GroupG = GroupG + "subcanal" + ","
                        selectDim = selectDim + "subcanal" + ","
                        groupDim = groupDim + "subcanal" + ","
                    Case "'Tipo Matricula'"
                        SelectG = SelectG & "str(clsmat) as clsmat,"
                        GroupG = GroupG + "clsmat" + ","
                        selectDim = selectDim + "clsmat" + ","
                        groupDim = groupDim + "clsmat" + ","
                    Case "'Actividad'", "'Catalogado'"
                        SelectG += "pfpj,"
                        GroupG += "pfpj,"
                        selectDim += "pfpj,"
                        groupDim += "pfpj,"
					Case "'Servicio'"
						SelectG = SelectG & "str(servicio) as servicio,"
						GroupG = GroupG + "servicio" + ","
						selectDim = selectDim + "servicio" + ","
						groupDim = groupDim + "servicio" + ","
					Case "'Edad VN'"
						SelectG = SelectG + "edad_vn" + ","
						GroupG = GroupG + "edad_vn" + ","
						selectDim = selectDim + "edad_vn" + ","
						groupDim = groupDim + "edad_vn" + ","

                    ' Time dimensions are handled by ConstruirG and ConstruirM, so nothing is
                    ' added here.
                    Case "'Acumulado'", "'Año + Mes'", "'Año'", "'Mes'", "'Año / Mes'", "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"

                    Case Else
                        ' Any other name is either a user brand group, whose select expression
                        ' comes from the manager (grouping by marca when brand is not already a
                        ' dimension), or a plain column whose quotes are stripped and letters
                        ' lowered, so "'Cambio'" becomes "cambio".
                        If is_GrupoMarcas(o_simmix, dimensiones(columna).ToString) Then
                            Dim cadena As String
                            cadena = m_usrGruposMarcas.getSelectGrupoMarcas(o_simmix.UserInfo.IdUser, o_simmix.UserInfo.Product, o_simmix.UserInfo.DataBase, dimensiones(columna).ToString, is_Marca(o_simmix))
                            SelectG += cadena & ","
                            selectDim += cadena & ","
                            If Not is_Marca(o_simmix) Then GroupG += "marca" + ","
                            If Not is_Marca(o_simmix) Then groupDim += "marca" + ","
                        Else
                            SelectG = SelectG + LCase(Replace(dimensiones(columna).ToString, "'", "")) + ","
                            selectDim = selectDim + LCase(Replace(dimensiones(columna).ToString, "'", "")) + ","
                            GroupG = GroupG + LCase(Replace(dimensiones(columna).ToString, "'", "")) + ","
                            groupDim = groupDim + LCase(Replace(dimensiones(columna).ToString, "'", "")) + ","
                        End If
                    End Select
            End If

        Next
    End Sub

    ''' <summary>
    ''' Returns a CASE that keeps each value listed in Agrupados.AgrListProducto and maps every
    ''' other value to '{RESTO}'. With list {A,B} for "Marca" it gives "marca=CASE WHEN marca='A'
    ''' THEN 'A' WHEN marca='B' THEN 'B' ELSE '{RESTO}' END,". The trailing comma is part of the
    ''' result.
    ''' </summary>
    Function ConstruirSelectG(ByVal selT As String) As String

        Dim cadena As String
        Dim cadenaCase As String
        Dim cadenaFor As String = ""
        Dim cadenaFin As String
        Dim strCampo As String = ""
        Dim i As Integer

        ' selT must be one of the six level names without quotes; each sets the column name used
        ' in the CASE.
        Select Case selT
            Case "Mercado"
                strCampo = "mercado"
                GoTo construirSelect
            Case "Segmento"
                strCampo = "seg"
                GoTo construirSelect
            Case "SubSegmento"
                strCampo = "subseg"
                GoTo construirSelect
            Case "Marca"
                strCampo = "marca"
                GoTo construirSelect
            Case "Modelo"
                strCampo = "modelo"
                GoTo construirSelect
            Case strVERSION
                strCampo = "version"
                GoTo construirSelect
        End Select

construirSelect:
        cadenaCase = strCampo + "=CASE "
        cadenaFin = "ELSE '{RESTO}' END,"
        For i = 0 To UBound(o_simmix.Agrupados.AgrListProducto)
            cadenaFor = cadenaFor & "WHEN " & strCampo & "='" & o_simmix.Agrupados.AgrListProducto(i) & "' THEN '" & o_simmix.Agrupados.AgrListProducto(i) & "' "
        Next

        cadena = cadenaCase & cadenaFor & cadenaFin

        Return cadena
    End Function

    ''' <summary>
    ''' Builds the inner M aggregate over a matrix table: sums, weighted averages, M-level dimension
    ''' columns, a date column, the WHERE for period, territory and channels, and the GROUP BY. At
    ''' the end it picks the matrix table for the geography level, records it in
    ''' UserInfo.tableQuery, and resolves the table token in SelectM.
    ''' </summary>
    Private Sub ConstruirM(ByVal dimensiones As Object, ByRef SelectM As String, _
                            ByRef FromM As String, _
                            ByRef WhereM As String, _
                            ByRef GroupM As String)

        SelectM = ""
        FromM = ""
        WhereM = ""
        GroupM = ""

        Dim cambiaCampo As String = ""


        ' cambiaCampo is "mmes" for every count measure; the sums and weighted averages below are
        ' based on it.
        If is_Matricul(o_simmix, "") _
            Or is_Matr_aa(o_simmix) _
                Then
            cambiaCampo = "mmes"
        End If
        If is_VO(o_simmix, "") _
           Or is_VO_aa(o_simmix) _
               Then
            cambiaCampo = "mmes"
        End If
        If is_Ventas(o_simmix, "") _
            Or is_Ventas_aa(o_simmix) _
                Then
            cambiaCampo = "mmes"
        End If

        Dim canalCursor As Boolean
        canalCursor = False
        Dim iDimDato As Integer
        Dim strDimDatoValor As Object

        ' The first pass adds only dimensions stored on the matrix rows. Dimensions on datos or
        ' segmentation belong to the outer query.
        For iDimDato = 0 To UBound(dimensiones)
            strDimDatoValor = dimensiones(iDimDato)
            If strDimDatoValor = "'Bastidor'" Then
                SelectM = SelectM & "bastidor,"
                GroupM = GroupM & "bastidor,"

            ElseIf strDimDatoValor = "'Renting'" Then
                SelectM = SelectM & "can.renting,"
                GroupM = GroupM & "can.renting,"
            ElseIf strDimDatoValor = "'Canales'" Then
                ' canalCursor makes sure the CAN.canales column is added only once, whether it
                ' comes from this dimension or from the channel join further down.
                If o_simmix.UserInfo.UsarCanalesMarca _
                    AndAlso o_simmix.UserInfo.CanalesMarca.Length > 0 Then
                    SelectM = SelectM & o_simmix.UserInfo.CanalesMarca & " as canales,"
                    GroupM = GroupM & o_simmix.UserInfo.CanalesMarca & ","
                ElseIf canalCursor = False Then
                    SelectM = SelectM & "can.canales,"
                    GroupM = GroupM & "can.canales,"
                End If

                canalCursor = True
            ElseIf strDimDatoValor = "'Dsg SubCanales'" Then
                SelectM = SelectM & "can.desgsubcanal,"
                GroupM = GroupM & "can.desgsubcanal,"
            ElseIf strDimDatoValor = "'SubCanales'" Then
                ' Subchannels can be requested twice (directly and as a group), so the column is
                ' added only if it is not already present.
                If SelectM.IndexOf("can.subcanal") = -1 Then SelectM = SelectM & "can.subcanal,"
                If GroupM.IndexOf("can.subcanal") = -1 Then GroupM = GroupM & "can.subcanal,"
            ElseIf strDimDatoValor = "'Tipo Matricula'" Then
				SelectM = SelectM & "str(clsmat) as clsmat,"
				GroupM = GroupM & "clsmat,"
            ElseIf (strDimDatoValor = "'Actividad'" OrElse strDimDatoValor = "'Catalogado'") Then
                SelectM = SelectM & "pfpj,"
                GroupM = GroupM & "pfpj,"

			ElseIf strDimDatoValor = "'Servicio'" Then
				SelectM = SelectM & "str(servicio) as servicio,"
				GroupM = GroupM & "servicio,"
			ElseIf strDimDatoValor = "'Edad Usado'" Then

				SelectM = SelectM & "edad_usado,"
				GroupM = GroupM & "edad_usado,"

			ElseIf strDimDatoValor = "'Edad VN'" Then
				SelectM = SelectM & "edad_vn,"
				GroupM = GroupM & "edad_vn,"


			ElseIf strDimDatoValor = "'Tr. Edad Usado'" Then
				' Age-band dimensions need the raw age column, unless the plain age dimension has
				' already added it.
				If Not is_edad_usado(o_simmix) Then
					SelectM = SelectM & "edad_usado,"
					GroupM = GroupM & "edad_usado,"
                End If

			ElseIf strDimDatoValor = "'Tr. Edad VN'" Then
				If Not is_edad_vn(o_simmix) Then
					SelectM = SelectM & "edad_vn,"
					GroupM = GroupM & "edad_vn,"
                End If

			ElseIf strDimDatoValor = "'Agrupados Canales'" Then
				If is_canales_o_subcanales(o_simmix) = False Then
					SelectM = SelectM & "canales,"
					GroupM = GroupM & "canales,"
                End If

			ElseIf strDimDatoValor = "'Agrp Subcanales'" Then
				If SelectM.IndexOf("can.subcanal") = -1 Then SelectM = SelectM & "can.subcanal,"
				If GroupM.IndexOf("can.subcanal") = -1 Then GroupM = GroupM & "can.subcanal,"
			End If
		Next

        ' Grouping always starts with PRICARID and the three territory keys. Territory keys the
        ' geography level does not need are removed textually at the end.
        GroupM = " group by PRICARID,idprov,nmuni,cpost," & GroupM


        SelectM = "Select sum(" & cambiaCampo & ") as " & cambiaCampo & "," &
                    SelectM

        If is_PrecioMed(o_simmix) _
            Or is_ValorEurosMed(o_simmix) _
                Then
            ' Each weighted average is sum(count*value)/sum(count), and 0 when the count sums to
            ' zero. For 2 units at 100 and 3 units at 200 it gives (200+600)/5 = 160.
            SelectM = SelectM & " prx=case when sum(" & cambiaCampo & ")=0 then 0 when sum(" & cambiaCampo & ")>0 then sum(" & cambiaCampo & " * preciom)/sum(" & cambiaCampo & ") end, "
        End If

        If is_PromocionMed(o_simmix) _
            Or is_InvPromocMed(o_simmix) _
            Or is_PrecioAjustado(o_simmix) _
            Or is_ValorAjustado(o_simmix) Then
            SelectM = SelectM & " pmx=case when sum(" & cambiaCampo & ")=0 then 0 when sum(" & cambiaCampo & ")>0 then sum(" & cambiaCampo & " * promom)/sum(" & cambiaCampo & ") end, "
        End If

        If is_EmisionesMed(o_simmix) _
            Or is_ConsumoMed(o_simmix) _
            Or is_GastoMedioMed(o_simmix) Then
            SelectM = SelectM & " Co2x=case when sum(" & cambiaCampo & ")=0 then 0 when sum(" & cambiaCampo & ")>0 then sum(" & cambiaCampo & " * emision)/sum(" & cambiaCampo & ") end , "
        End If

        If is_EficienciaMed(o_simmix) Then
            SelectM = SelectM & " Efix=case when sum(" & cambiaCampo & ")=0 then 0 when sum(" & cambiaCampo & ")>0 then sum(" & cambiaCampo & " * vintrscom)/sum(" & cambiaCampo & ") end , "
        End If

        If is_PrecioVODeclarado(o_simmix) _
            Or is_ValorDeclarado(o_simmix) Then
            SelectM = SelectM & " prvodecldo=case when sum(" & cambiaCampo & ")=0 then 0 when sum(" & cambiaCampo & ")>0 then sum(" & cambiaCampo & " * equipam)/sum(" & cambiaCampo & ") end, "
        End If

        If is_Km(o_simmix) Then
            SelectM = SelectM & " kmVOx=case when sum(" & cambiaCampo & ")=0 then 0 when sum(" & cambiaCampo & ")>0 then sum(" & cambiaCampo & " * vintrscom)/sum(" & cambiaCampo & ") end, "
        End If
        If is_GastoMedioMed(o_simmix) _
            Or is_ConsumoMed(o_simmix) Then
            If is_GastoMedioMed(o_simmix) _
                And Not is_AñoMes(o_simmix) _
                And Not is_Mes(o_simmix) _
                And Not is_Año(o_simmix) Then
                SelectM &= "fecha,"
                GroupM = GroupM & "fecha,"
            End If
        End If

        ' The key columns come last, followed by a comma, so the optional columns below can keep
        ' appending.
        SelectM &= " PRICARID,idprov,nmuni,cpost,"
        FromM = " from matrix_s "
        o_simmix.UserInfo.tableQuery = "matrix_s"
        ' Comparison counts (mmesa) are only in matrix, so that table replaces matrix_s, and
        ' tableQuery records the switch.
        If is_Matr_aa(o_simmix) _
            Or is_VO_aa(o_simmix) _
            Or is_Ventas_aa(o_simmix) Then
            SelectM = SelectM & "sum(mmesa) as mmesa,"
            FromM = " from matrix "
            o_simmix.UserInfo.tableQuery = "matrix"
        End If

        If is_Muestras(o_simmix) Then SelectM = SelectM & "sum(clsmat) as muestras,"

        ' The channel join used by the WHERE below needs CAN in the FROM list whenever channels or
        ' grouped subchannels are involved.
        If is_canales_o_subcanales(o_simmix) _
                Or is_AgrupadoSubCanales(o_simmix) Then
            FromM = FromM & ",(select distinct CANAL as CANALES " & _
                "from administracionOnline.dbo.CANAL_SUBCANAL " & _
                "where product='" & o_simmix.UserInfo.Product & "') CAN "

        End If


        Dim iDimAño, iDimMes As Integer

        iDimAño = 0
        iDimMes = 0

        Dim f_desde As New Fecha
        Dim f_hasta As New Fecha

        f_desde.strString = o_simmix.Consulta.FechaDesde
        f_hasta.strString = o_simmix.Consulta.FechaHasta

        Dim iAño_Desde As String = o_simmix.Consulta.SelAñoDesde
        Dim iAño_Hasta As String = o_simmix.Consulta.SelAñoHasta
        Dim iMes_Desde As Integer = o_simmix.Consulta.SelMesDesde
        Dim iMes_Hasta As Integer = o_simmix.Consulta.SelMesHasta
        Dim mesInicio As String
        Dim mesFin As String = iMes_Hasta & " "

        mesInicio = "Jan-"

        ' Builds month labels from the end month, for example "Jan-Jul" and "7 Jul" for month 7.
        ' Each integer is compared with a two-digit string through VB conversion.
        Select Case iMes_Hasta
            Case "01"
                mesInicio &= "Jan"
                mesFin &= "Jan"
            Case "02"
                mesInicio &= "Feb"
                mesFin &= "Feb"
            Case "03"
                mesInicio &= "Mar"
                mesFin &= "Mar"
            Case "04"
                mesInicio &= "Apr"
                mesFin &= "Apr"
            Case "05"
                mesInicio &= "May"
                mesFin &= "May"
            Case "06"
                mesInicio &= "Jun"
                mesFin &= "Jun"
            Case "07"
                mesInicio &= "Jul"
                mesFin &= "Jul"
            Case "08"
                mesInicio &= "Aug"
                mesFin &= "Aug"
            Case "09"
                mesInicio &= "Sep"
                mesFin &= "Sep"
            Case "10"
                mesInicio &= "Oct"
                mesFin &= "Oct"
            Case "11"
                mesInicio &= "Nov"
                mesFin &= "Nov"
            Case "12"
                mesInicio &= "Dec"
                mesFin &= "Dec"
        End Select

        ' Second pass adds a date column at most once. Fine-grained or accumulated dimensions use
        ' fecha shifted by five hours; year or month dimensions do the same; 'Año / Mes' adds a
        ' yyyy/mm text.
        For iDimDato = 0 To UBound(dimensiones)
            strDimDatoValor = dimensiones(iDimDato)
            If strDimDatoValor = "'Edad Usado'" Then
                If iDimMes = 0 And iDimAño = 0 Then
                    SelectM = SelectM & "fecha,"
                    GroupM = GroupM & "fecha,"
                    iDimMes = 1
                    iDimAño = 1
                End If
            ElseIf (strDimDatoValor = "'Trimestre + Mes'" _
                OrElse strDimDatoValor = "'Mes + Semana'" _
                OrElse strDimDatoValor = "'Semana + Dia'" _
                OrElse strDimDatoValor = "'Mes + Semana'" _
                OrElse strDimDatoValor = "'Semana + Dia'" _
                OrElse strDimDatoValor = "'Dia'") Then
                If iDimMes = 0 Then
                    If is_GastoMedioMed(o_simmix) _
                            And Not is_AñoMes(o_simmix) _
                            And Not is_Mes(o_simmix) _
                            And Not is_Año(o_simmix) Then
                        ' Spend without year or month already put a raw "fecha," in the select. It
                        ' is replaced by the shifted form instead of being added again, and GroupM
                        ' already has fecha.
                        SelectM = SelectM.Replace("fecha,", "DATEADD (HH, 5,fecha)  as fecha,")
                    Else
                        SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                        GroupM = GroupM & "fecha,"
                    End If
                    iDimMes = 1
                End If

            ElseIf strDimDatoValor = "'Acumulado'" Then
                If iDimMes = 0 And iDimAño = 0 Then
                    If is_GastoMedioMed(o_simmix) _
                            And Not is_AñoMes(o_simmix) _
                            And Not is_Mes(o_simmix) _
                            And Not is_Año(o_simmix) Then
                        SelectM = SelectM.Replace("fecha,", "DATEADD (HH, 5,fecha)  as fecha,")
                    Else
                        SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                        GroupM = GroupM & "fecha,"
                    End If
                    iDimMes = 1
                    iDimAño = 1
                End If
            ElseIf (strDimDatoValor = "'Año'" _
                OrElse strDimDatoValor = "'Mes'" _
                OrElse strDimDatoValor = "'Año + Mes'") Then
                Select Case dimensiones(iDimDato)
                    Case "'Año'"
                        If iDimAño = 0 Then
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                            iDimAño = 1
                        End If
                    Case "'Mes'"
                        If iDimAño = 0 Then
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                            iDimAño = 1
                        End If
                    Case "'Año + Mes'"
                        If iDimAño = 0 Then
                            SelectM = SelectM & "DATEADD (HH, 5,fecha)  as fecha,"
                            GroupM = GroupM & "fecha,"
                            iDimAño = 1
                        End If
                End Select
            ElseIf strDimDatoValor = "'Año / Mes'" Then
                ' Style 111 gives yyyy/mm/dd, and VARCHAR(7) keeps the yyyy/mm part that
                ' ConstruirG selects as AnioMes.
                SelectM = SelectM & "CONVERT(VARCHAR(7), DATEADD (HH, 5,fecha), 111) as AnioMes,"
                GroupM = GroupM & "CONVERT(VARCHAR(7), DATEADD (HH, 5,fecha), 111),"
            End If
        Next
        Dim fechaFinMesDesde As String
        fechaFinMesDesde = fechaFinMes(o_simmix.Consulta.FechaHastaFormat)
        ' The period runs from the start date to the end of the last month plus five hours, and
        ' never past the user's data date plus five hours. The text ends in "AND " so filters can
        ' follow.
        WhereM = "where fecha between '" & o_simmix.Consulta.FechaDesdeFormat2 & "' AND DATEADD (hh, 5,'" & fechaFinMesDesde & "') AND  fecha<=DATEADD (hh, 5,'" & o_simmix.DataUser.DateDataUserFormat2 & "') AND "
        If is_canales_o_subcanales(o_simmix) _
            Or is_AgrupadoSubCanales(o_simmix) Then
            ' The table name is not final yet, so the channel join uses the STR*TABLAMATRIX*STR
            ' token; it is resolved at the end of this method, or in construirQuery for the maps
            ' statement.
            WhereM = WhereM & " CAN.CANALES=STR*TABLAMATRIX*STR.CANALES AND "
            If canalCursor = False Then
                If o_simmix.UserInfo.UsarCanalesMarca _
                    AndAlso o_simmix.UserInfo.CanalesMarca.Length > 0 Then
                    SelectM = SelectM & o_simmix.UserInfo.CanalesMarca & " as canales,"
                    GroupM = GroupM & o_simmix.UserInfo.CanalesMarca & ","
                ElseIf canalCursor = False Then
                    SelectM = SelectM & "can.canales,"
                    GroupM = GroupM & "can.canales,"
                End If
                canalCursor = True
            End If
        End If

        If is_Bastidor(o_simmix) Then
            Dim fechaBastidorS1 As String = getDateBastidor(o_simmix)
            ' Reorders the date from getDateBastidor into yyyymmdd, taking characters 7–10 as the
            ' year, 4–5 as the month and 1–2 as the day. A string shorter than ten characters
            ' throws here.
            Dim fechaBastidorS2 As String = fechaBastidorS1.Substring(6, 4) & fechaBastidorS1.Substring(3, 2) & fechaBastidorS1.Substring(0, 2)
            WhereM &= " fecha>='" & fechaBastidorS2 & "' and "
        End If


        ' Territory filters skip the level being grouped, so the territory grouping can produce
        ' its own RESTO rows.
        If o_simmix.Territorio.Provincia <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "nprov" Then
            WhereM = WhereM & " idprov in (" _
                    & o_simmix.Territorio.Provincia & ") and"
        End If

        If o_simmix.Agrupados.AgrTerritorio = "" _
            AndAlso (o_simmix.Territorio.Provincia = "" _
            And is_Geografia(o_simmix)) _
        AndAlso o_simmix.Territorio.Provincia <> "" Then

            o_simmix.Territorio.Provincia = Microsoft.VisualBasic.Left(o_simmix.Territorio.Provincia, Len(o_simmix.Territorio.Provincia) - 1)
            WhereM = WhereM & o_simmix.Consulta.WhereM & " idprov in (" _
                            & o_simmix.Territorio.Provincia & ") and"
        End If

        If o_simmix.Territorio.Municipio <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "nmuni" Then
            WhereM = WhereM & " nmuni in (" _
                    & o_simmix.Territorio.Municipio & ") and"
        End If
        If o_simmix.Territorio.Cp <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "cpost" Then
            WhereM = WhereM & " cpost in (" _
                    & o_simmix.Territorio.Cp & ") and"
        End If

        If o_simmix.Canales.Renting <> "" Then WhereM = WhereM & " TIPO_DATO in (" & o_simmix.Canales.Renting & ") and"

        If (Not CBool(o_simmix.UserInfo.UsarCanalesMarca) _
            Or o_simmix.UserInfo.CanalesMarca = "") _
            AndAlso o_simmix.Canales.Canales <> "" Then WhereM = WhereM & " can.canales in (" & o_simmix.Canales.Canales & ") and"


        If o_simmix.Canales.SubCanales <> "" Then WhereM = WhereM & " can.subcanal in (" & o_simmix.Canales.SubCanales & ") and"

        ' For one product code, the registration-type filter applies to edad_usado instead of
        ' clsmat.
        If o_simmix.Canales.TipoMatricula <> "" Then
            If o_simmix.UserInfo.Product = "galvaliaVO" Then
                WhereM = WhereM & " edad_usado in (" & o_simmix.Canales.TipoMatricula & ") and"
            Else
                WhereM = WhereM & " clsmat in (" & o_simmix.Canales.TipoMatricula & ") and"
            End If
        End If

        If o_simmix.Canales.Actividad <> "" Then WhereM = WhereM & " pfpj in (" & o_simmix.Canales.Actividad & ") and"

        If o_simmix.Canales.Servicio <> "" Then WhereM = WhereM & " servicio in (" & o_simmix.Canales.Servicio & ") and"

        If o_simmix.Eficiencia.Eficiencia <> "" Then WhereM = WhereM & InformesSIMMIXHelper.construirWhereEficiencia(o_simmix)

        ' The WHERE always begins with the date range; the four-character cut removes the trailing
        ' " and" or "and ".
        If Len(WhereM) = 6 Then
            WhereM = ""
        Else
            WhereM = Microsoft.VisualBasic.Left(WhereM, Len(WhereM) - 4)
        End If


        ' Cuts the trailing commas, then joins select, FROM, WHERE and GROUP BY into one inner
        ' query.
        SelectM = Microsoft.VisualBasic.Left(SelectM, Len(SelectM) - 1)
        GroupM = Microsoft.VisualBasic.Left(GroupM, Len(GroupM) - 1)
        SelectM &= FromM & WhereM & GroupM

        ' Geography without network data or municipality/postcode detail drops nmuni and cpost and
        ' reads the province tables (_sp or _p). No geography at all drops every territory key and
        ' reads the _sm or _m tables; " from matrix " becomes " from matrix_m ".
        If is_Geografia(o_simmix) _
            OrElse hayFiltroGeografia(o_simmix) Then
            If (Not o_simmix.UserInfo.redes OrElse o_simmix.UserInfo.idRed = "0" OrElse Not contieneDatosRed(o_simmix)) AndAlso Not incluirMuniCp(o_simmix) Then
                SelectM = Replace(SelectM, ",nmuni,cpost", "")
                If InStr(1, SelectM, "matrix_s") Then
                    SelectM = Replace(SelectM, "matrix_s", "matrix_sp")
                    o_simmix.UserInfo.tableQuery = "matrix_sp"
                Else
                    SelectM = Replace(SelectM, "matrix", "matrix_p")
                    o_simmix.UserInfo.tableQuery = "matrix_p"
                End If
            End If
        Else
            SelectM = Replace(SelectM, ",idprov,nmuni,cpost", "")
            If InStr(1, SelectM, "matrix_s") Then
                SelectM = Replace(SelectM, "matrix_s", "matrix_sm")
                o_simmix.UserInfo.tableQuery = "matrix_sm"
            Else
                SelectM = Replace(SelectM, "matrix", "matrix_m")
                o_simmix.UserInfo.tableQuery = "matrix_m"
            End If
        End If
        ' Resolves the channel-join token against whichever table was chosen above.
        SelectM = SelectM.Replace("STR*TABLAMATRIX*STR", o_simmix.UserInfo.tableQuery)

    End Sub


    ''' <summary>
    ''' Builds the script that fills #tempT, but only when there is a geography dimension, a
    ''' geography filter or the "Población" sender. With network data it joins the copied network
    ''' tables; otherwise it reads default provinces or the user's provinces. It leaves SelectT
    ''' empty when territory grouping is set and desgloseProvincial is not 2.
    ''' </summary>
    Sub ConstruirT(ByRef SelectT As String, _
                   ByRef FromT As String, _
                   ByRef WhereT As String, _
                   ByRef GroupT As String, _
                   Optional desde_btnEfectividad As Boolean = False, _
                   Optional isMapaDundas As Boolean = False, _
                   Optional senderName As String = "")

        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""

        'Comprobamos que el usuario haya seleccionado territorios de Geografia, si no hay territorios,
        'salimos de Construir T
        'Tablas Temporales

        If (is_Geografia(o_simmix) OrElse hayFiltroGeografia(o_simmix) OrElse senderName = "Población") Then

            ' With network data for the user's idRed, each network table is copied into a
            ' temporary table filtered by ID_RED and EMPRESA, and the user's allowed provinces
            ' come from usrProvinciasOnline. These copies feed the join that fills #tempT.
            If o_simmix.Agrupados.AgrTerritorio = "" OrElse (o_simmix.Agrupados.AgrTerritorio <> "" AndAlso o_simmix.UserInfo.desgloseProvincial = 2) Then
                If o_simmix.UserInfo.idRed <> "0" AndAlso contieneDatosRed(o_simmix) Then
                    SelectT = "SELECT * " & _
                            "INTO #idr_idp_redes_7 " & _
                            "FROM idr_idp_redes_7 " & _
                            "WHERE ID_RED ='" & o_simmix.UserInfo.idRed & "' " & _
                            "     AND EMPRESA = '" & o_simmix.UserInfo.Red & "'  "
                    SelectT = SelectT & "SELECT * " & _
                            "INTO #Region_Redes_7 " & _
                            "FROM Region_Redes_7 " & _
                            "WHERE ID_RED ='" & o_simmix.UserInfo.idRed & "' " & _
                            "     AND EMPRESA = '" & o_simmix.UserInfo.Red & "'  "
                    SelectT = SelectT & "SELECT * " & _
                            "INTO #Provincia " & _
                            "FROM administracionOnline.dbo.usrProvinciasOnline " & _
                            "WHERE IdUser = '" & Replace(o_simmix.UserInfo.IdUser, "'", "''") & "' " & _
                            "      AND PassUser = '" & Replace(o_simmix.UserInfo.PassUser, "'", "''") & "' " & _
                            "      AND Bbdd = '" & o_simmix.UserInfo.DataBase & "' " & _
                            "      AND Product = '" & o_simmix.UserInfo.Product & "'  "

                    SelectT = SelectT & "SELECT * " & _
                            "INTO #red_redes_7 " & _
                            "FROM red_redes_7 " & _
                            "WHERE EMPRESA = '" & o_simmix.UserInfo.Red & "' " & _
                            "      AND ID_RED ='" & o_simmix.UserInfo.idRed & "' "
                    SelectT = SelectT & "SELECT * " & _
                            "INTO #zona_redes_7 " & _
                            "FROM zona_redes_7 " & _
                            "WHERE EMPRESA = '" & o_simmix.UserInfo.Red & "' " & _
                            "      AND ID_RED ='" & o_simmix.UserInfo.idRed & "' "
                    SelectT = SelectT & "SELECT * " & _
                            "INTO #concesion_redes_7 " & _
                            "FROM concesion_redes_7 " & _
                            "WHERE EMPRESA = '" & o_simmix.UserInfo.Red & "' " & _
                            "      AND ID_RED ='" & o_simmix.UserInfo.idRed & "' "
                    SelectT = SelectT & "SELECT * " & _
                            "INTO #puntosventa_redes_7 " & _
                             "FROM puntosventa_redes_7 " & _
                             "WHERE EMPRESA = '" & o_simmix.UserInfo.Red & "' " & _
                             "      AND ID_RED ='" & o_simmix.UserInfo.idRed & "' "

                    SelectT = SelectT & "SELECT * " & _
                            "INTO #Arma_redes_7 " & _
                             "FROM Arma_redes_7 " & _
                             "WHERE EMPRESA = '" & o_simmix.UserInfo.Red & "' " & _
                             "      AND ID_RED ='" & o_simmix.UserInfo.idRed & "' "

                    ' split is SPLIT divided by 100 as a float, so a SPLIT of 40 gives 0.4.
                    ' ConstruirG multiplies counts by it.
                    SelectT = SelectT & "SELECT DISTINCT " & _
                       "       region.nombre AS rnombre, " & _
                       "       arma.nombre AS anombre, " & _
                       "       zona.nombre AS znombre, " & _
                       "       concesion.nombre AS cnombre, " & _
                       "       concesion.idconcesion, " & _
                       "       concesion.codconcesion, " & _
                       "       puntos.NOMBRE AS pnombre, " & _
                       "       puntos.idpv, " & _
                       "       puntos.codpv, " & _
                       "       provincia.idprov, " & _
                       "       provincia.provincia AS nprov, " & _
                       "       red.nmuni, " & _
                       "       red.cpost, " & _
                       "       ((SPLIT * 1.0) / 100) AS split " & _
                       "INTO #tempT "

                    ' Nested inner joins chain the network levels: region to province, province to
                    ' network row, then zone, concession, point of sale and arma, each matched on
                    ' EMPRESA and ID_RED.
                    FromT = FromT & "FROM((((((#idr_idp_redes_7 idr_idp " & _
                    "          INNER JOIN #region_redes_7 region ON idr_idp.IDREGION = region.IDREGION " & _
                    "                                               AND idr_idp.EMPRESA = region.EMPRESA " & _
                    "                                               AND idr_idp.ID_RED = region.ID_RED) " & _
                    "          INNER JOIN #Provincia AS provincia ON idr_idp.IDPROV = provincia.IDPROV) " & _
                    "          INNER JOIN #red_redes_7  red       ON provincia.IDPROV = red.IDPROV) " & _
                    "          INNER JOIN #zona_redes_7 zona      ON red.IDZONA = zona.IDZONA " & _
                    "                                                AND red.EMPRESA = zona.EMPRESA " & _
                    "                                                AND red.ID_RED = zona.ID_RED " & _
                    "                                                AND red.IDARMA = zona.IDARMA) " & _
                    "          INNER JOIN #concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION " & _
                    "                                                     AND zona.IDZONA = concesion.IDZONA " & _
                    "                                                     AND zona.EMPRESA = concesion.EMPRESA " & _
                    "                                                     AND zona.ID_RED = concesion.ID_RED " & _
                    "                                                     AND zona.IDARMA = concesion.IDARMA) " & _
                        "          INNER JOIN #puntosventa_redes_7 puntos ON red.IDCONCESION = puntos.IDCONCESION " & _
                        "                                                    AND red.IDZONA = puntos.IDZONA " & _
                        "                                                    AND red.EMPRESA = puntos.EMPRESA " & _
                        "                                                    AND red.ID_RED = puntos.ID_RED " & _
                        "                                                    AND red.IDPV = puntos.IDPV " & _
                       "                                                     AND red.IDARMA = puntos.IDARMA) " & _
                       "          INNER JOIN #Arma_redes_7 Arma ON red.EMPRESA = Arma.EMPRESA " & _
                       "                                           AND red.ID_RED = Arma.ID_RED " & _
                       "                                           AND red.IDARMA = Arma.IDARMA "

                    ' From the effectiveness button with territory grouping, only region 0 is
                    ' kept; otherwise the chosen regions apply. The WHERE ends in " AND " so the
                    ' filters below can follow.
                    If desde_btnEfectividad Then
                        If (o_simmix.Agrupados.AgrTerritorio <> "") Then
                            FromT = FromT & " WHERE region.IDREGION in (0) AND "
                        Else
                            FromT = FromT & " WHERE region.IDREGION in (" & o_simmix.Territorio.Region & ") AND "
                        End If
                    Else
                        FromT = FromT & " WHERE region.IDREGION in (" & o_simmix.Territorio.Region & ") AND "
                    End If
                    WhereT = ""
                    ' Each level filter also repeats EMPRESA and ID_RED for that level's alias. A
                    ' level that is being grouped is not filtered.
                    If o_simmix.Territorio.AManager <> "" And o_simmix.Agrupados.AgrTerritorio <> "anombre" Then WhereT = String.Format("{0} arma.idarma in ({1}) and", WhereT, o_simmix.Territorio.AManager)
                    If o_simmix.Territorio.AManager <> "" And o_simmix.Agrupados.AgrTerritorio <> "anombre" Then WhereT = String.Format("{0} arma.EMPRESA in ('{1}') and", WhereT, o_simmix.UserInfo.Red)
                    If o_simmix.Territorio.AManager <> "" And o_simmix.Agrupados.AgrTerritorio <> "anombre" Then WhereT = String.Format("{0} arma.ID_RED in ({1}) and", WhereT, o_simmix.UserInfo.idRed)

                    If o_simmix.Territorio.Zona <> "" And o_simmix.Agrupados.AgrTerritorio <> "znombre" Then WhereT = String.Format("{0} zona.idzona in ({1}) and", WhereT, o_simmix.Territorio.Zona)
                    If o_simmix.Territorio.Zona <> "" And o_simmix.Agrupados.AgrTerritorio <> "znombre" Then WhereT = String.Format("{0} zona.EMPRESA in ('{1}') and", WhereT, o_simmix.UserInfo.Red)
                    If o_simmix.Territorio.Zona <> "" And o_simmix.Agrupados.AgrTerritorio <> "znombre" Then WhereT = String.Format("{0} zona.ID_RED in ({1}) and", WhereT, o_simmix.UserInfo.idRed)

                    If o_simmix.Territorio.Concesion <> "" And o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then WhereT = String.Format("{0} concesion.idconcesion in ({1}) and", WhereT, o_simmix.Territorio.Concesion)
                    If o_simmix.Territorio.Concesion <> "" And o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then WhereT = String.Format("{0} concesion.EMPRESA in ('{1}') and", WhereT, o_simmix.UserInfo.Red)
                    If o_simmix.Territorio.Concesion <> "" And o_simmix.Agrupados.AgrTerritorio <> "cnombre" Then WhereT = String.Format("{0} concesion.ID_RED in ({1}) and", WhereT, o_simmix.UserInfo.idRed)


                    If o_simmix.Territorio.PtosVenta <> "" And o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then WhereT = String.Format("{0} puntos.idpv in ({1}) and", WhereT, o_simmix.Territorio.PtosVenta)
                    If o_simmix.Territorio.PtosVenta <> "" And o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then WhereT = String.Format("{0} puntos.EMPRESA in ('{1}') and", WhereT, o_simmix.UserInfo.Red)
                    If o_simmix.Territorio.PtosVenta <> "" And o_simmix.Agrupados.AgrTerritorio <> "pnombre" Then WhereT = String.Format("{0} puntos.ID_RED in ({1}) and", WhereT, o_simmix.UserInfo.idRed)


                    If o_simmix.Territorio.Provincia <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "nprov" Then
                        WhereT = String.Format("{0} provincia.idprov in ({1}) and", WhereT, o_simmix.Territorio.Provincia)
                    End If


                    If o_simmix.Agrupados.AgrTerritorio = "" _
                        AndAlso (o_simmix.Territorio.Provincia = "" _
                        And is_Geografia(o_simmix)) _
                    AndAlso o_simmix.Territorio.Provincia <> "" Then
                        o_simmix.Territorio.Provincia = Microsoft.VisualBasic.Left(o_simmix.Territorio.Provincia, Len(o_simmix.Territorio.Provincia) - 1)
                        WhereT = WhereT & String.Format("{0} provincia.idprov in ({1}) and", o_simmix.Consulta.WhereT, o_simmix.Territorio.Provincia)
                    End If

                    If o_simmix.Territorio.Municipio <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "nmuni" Then WhereT = String.Format("{0} red.nmuni in ({1}) and", WhereT, o_simmix.Territorio.Municipio)
                    If o_simmix.Territorio.Municipio <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "nmuni" Then WhereT = String.Format("{0} red.EMPRESA in ('{1}') and", WhereT, o_simmix.UserInfo.Red)
                    If o_simmix.Territorio.Municipio <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "nmuni" Then WhereT = String.Format("{0} red.ID_RED in ({1}) and", WhereT, o_simmix.UserInfo.idRed)

                    If o_simmix.Territorio.Cp <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "cpost" Then WhereT = String.Format("{0} red.cpost in ({1}) and", WhereT, o_simmix.Territorio.Cp)
                    If o_simmix.Territorio.Cp <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "cpost" Then WhereT = String.Format("{0} red.EMPRESA in ('{1}') and", WhereT, o_simmix.UserInfo.Red)
                    If o_simmix.Territorio.Cp <> "" AndAlso o_simmix.Agrupados.AgrTerritorio <> "cpost" Then WhereT = String.Format("{0} red.ID_RED in ({1}) and", WhereT, o_simmix.UserInfo.idRed)

                    ' With filters, their last " and" is cut. Without filters, the four-character
                    ' cut removes "AND " from the FROM text, leaving only the region condition.
                    If WhereT.Length <> 0 Then
                        WhereT = Microsoft.VisualBasic.Left(WhereT, Len(WhereT) - 4)
                    Else
                        FromT = Microsoft.VisualBasic.Left(FromT, Len(FromT) - 4)
                    End If

                    ' The copied network tables are dropped at the end of the script, while #tempT
                    ' stays for the queries that follow.
                    Dim drop As String = " DROP TABLE " _
                    & "#idr_idp_redes_7, " _
                    & "#Arma_redes_7, " _
                    & "#concesion_redes_7, " _
                    & "#Provincia, " _
                    & "#puntosventa_redes_7, " _
                    & "#red_redes_7, " _
                    & "#Region_Redes_7, " _
                    & "#zona_redes_7 "

                    SelectT = SelectT & FromT & WhereT & GroupT & drop

                    Exit Sub
                ElseIf _
                    o_simmix.Territorio.Municipio = "" AndAlso
                    o_simmix.Territorio.Cp = "" AndAlso _
                    o_simmix.Cubo.CuboF IsNot Nothing AndAlso _
                    o_simmix.Cubo.CuboH IsNot Nothing AndAlso _
                    o_simmix.Cubo.CuboV IsNot Nothing AndAlso _
                    Not o_simmix.Cubo.CuboF.Contains("'Municipio'") AndAlso _
                    Not o_simmix.Cubo.CuboH.Contains("'Municipio'") AndAlso _
                    Not o_simmix.Cubo.CuboM.Contains("'Municipio'") AndAlso _
                    Not o_simmix.Cubo.CuboV.Contains("'Municipio'") AndAlso _
                    Not o_simmix.Cubo.CuboF.Contains("'Cp'") AndAlso _
                    Not o_simmix.Cubo.CuboH.Contains("'Cp'") AndAlso _
                    Not o_simmix.Cubo.CuboM.Contains("'Cp'") AndAlso _
                    Not o_simmix.Cubo.CuboV.Contains("'Cp'") Then
                    ' Without municipality or postcode in filters or cube axes, #tempT is the
                    ' default province list, with empty habitat and zero population columns.
                    SelectT = "Select IdProv,Provincia as nprov,convert(varchar(25),'') AS HABITAT,0 as POB,0 as POB1,0 as POB2,0 as POB3,0 as POB4,0 as POB5 "
                    SelectT = SelectT & "into #tempT "
                    SelectT = SelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                    ' For population cubes outside the map chart, population totals per province
                    ' are added up from tablaTerritorio (rows with POB>0) and copied into #tempT.
                    If is_CuboPoblacion(o_simmix) AndAlso Not isMapaDundas Then
                        SelectT = SelectT & " UPDATE #tempT set HABITAT=NULL ,POB=t.POB,POB1=t.POB1,POB2=t.POB2,POB3=t.POB3,POB4=t.POB4,POB5=t.POB5 " _
                                    & " from (select idprov,provincia,sum(pob) as pob,sum(pob1) as pob1,sum(pob2) as pob2,sum(pob3) as pob3,sum(pob4) as pob4,sum(pob5) as pob5 from "


                        SelectT &= o_simmix.UserInfo.tablaTerritorio

                        SelectT = SelectT & " where POB>0 group by idprov,provincia) t " _
                                    & "where  #tempT.idprov=t.idprov "
                    End If
                Else
                    ' With municipality or postcode involved, #tempT comes from tablaTerritorio
                    ' joined to the user's provinces. NMUNI and CPOST are added when M keeps them,
                    ' since one point of sale can span several municipalities.
                    SelectT = "Select p.IdProv,p.Provincia as nprov,convert(varchar(25),'') AS HABITAT,0 as POB,0 as POB1,0 as POB2,0 as POB3,0 as POB4,0 as POB5 "
                    'Se incluyen municipios y códigos postales en la tabla temporal puesto que hay puntos de
                    'venta que están en más de un municipio.
                    If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                        SelectT = SelectT & ",terr.NMUNI,CPOST "
                    End If
                    SelectT = SelectT & " into #tempT "
                    SelectT = SelectT & "from " & o_simmix.UserInfo.tablaTerritorio & " terr, administracionOnline.dbo.usrProvinciasOnline p "
                    SelectT = SelectT & "where terr.idprov = p.idprov "
                    SelectT = SelectT & "and IdUser='" & Replace(o_simmix.UserInfo.IdUser, "'", "''") & "' "
                    SelectT = SelectT & "and PassUser='" & Replace(o_simmix.UserInfo.PassUser, "'", "''") & "' "
                    SelectT = SelectT & "and Product='" & o_simmix.UserInfo.Product & "' "
                    SelectT = SelectT & "and BbDd='" & o_simmix.UserInfo.DataBase & "' "
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds product-only FROM and WHERE fragments over segmentation and #datosD. Unlike
    ''' ConstruirG, it applies every product filter, including the grouped level.
    ''' </summary>
    Private Sub ConstruirP(ByRef SelectP As String, ByRef FromP As String, ByRef WhereP As String, ByRef GroupP As String)

        FromP = "from SEG_ID_SEGMENTACIONES WHERE SEG_ID_SEGMENTACIONES.ID_SEG=" & o_simmix.UserInfo.idSeg & "  inner join #datosD datos on SEG_ID_SEGMENTACIONES.PRICARID=datos.PRICARID "
        WhereP = "where "
        ' Each filter ends in "and" or "and ", and the final cut removes four characters.
        If o_simmix.Producto.Licencias <> "" Then WhereP = WhereP & " bodytype in (" & o_simmix.Producto.Licencias & ") and "
        If o_simmix.UserInfo.UsarCanalesMarca _
            And Not String.IsNullOrEmpty(o_simmix.UserInfo.CanalesMarca) _
            AndAlso Not String.IsNullOrEmpty(o_simmix.Canales.Canales) Then WhereP = WhereP & " canales in (" & o_simmix.Canales.Canales & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Mercado) Then WhereP = WhereP & " mercado in (" & o_simmix.Producto.Mercado & ") and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.SEG_CC) Then WhereP = WhereP & o_simmix.Producto.SEG_CC & " and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.Seg) Then WhereP = WhereP & " SEG_ID_SEGMENTACIONES.seg in (" & o_simmix.Producto.Seg & ") and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.SubSeg) Then WhereP = WhereP & " SEG_ID_SEGMENTACIONES.subseg in (" & o_simmix.Producto.SubSeg & ") and "

        If Not String.IsNullOrEmpty(o_simmix.Producto.Marca) Then WhereP = WhereP & " marca in (" & o_simmix.Producto.Marca & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Modelo) Then WhereP = WhereP & " modelo in (" & o_simmix.Producto.Modelo & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.ModelYear) Then WhereP = WhereP & " modelyear in (" & o_simmix.Producto.ModelYear & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.SerieAnio) Then WhereP = WhereP & " serieanio in (" & o_simmix.Producto.SerieAnio & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.SerieMes) Then WhereP = WhereP & " seriemes in (" & o_simmix.Producto.SerieMes & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.BodyType) Then WhereP = WhereP & " bodytype in (" & o_simmix.Producto.BodyType & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.NPtas) Then WhereP = WhereP & " nptas in (" & o_simmix.Producto.NPtas & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Traccion) Then WhereP = WhereP & " traccion in (" & o_simmix.Producto.Traccion & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Fuel) Then WhereP = WhereP & " fuel in (" & o_simmix.Producto.Fuel & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.CC) Then WhereP = WhereP & " CC in (" & o_simmix.Producto.CC & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.NumCil) Then WhereP = WhereP & " numcil in (" & o_simmix.Producto.NumCil & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.CV) Then WhereP = WhereP & " CV in (" & o_simmix.Producto.CV & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Cambio) Then WhereP = WhereP & " cambio in (" & o_simmix.Producto.Cambio & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Peso) Then WhereP = WhereP & " peso in (" & o_simmix.Producto.Peso & ") and"
        If Not String.IsNullOrEmpty(o_simmix.Producto.Precio) Then WhereP = WhereP & " precio in (" & o_simmix.Producto.Precio & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Promocion) Then WhereP = WhereP & " promocion in (" & o_simmix.Producto.Promocion & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Emisiones) Then WhereP = WhereP & " emisiones in (" & o_simmix.Producto.Emisiones & ") and"

        If Not String.IsNullOrEmpty(o_simmix.Producto.Version) Then WhereP = WhereP & " version in (" & o_simmix.Producto.Version & ") and"

        ' "where " is six characters long, so length 6 means no filter was added and the WHERE is
        ' dropped entirely.
        If Len(WhereP) = 6 Then
            WhereP = ""
        Else
            WhereP = Microsoft.VisualBasic.Left(WhereP, Len(WhereP) - 4)
        End If

    End Sub


End Class


End Namespace
