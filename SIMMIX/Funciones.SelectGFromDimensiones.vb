' Turns the user's list of report dimensions into SQL fragments appended to shared module strings:
' the main select and group lists (SelectG, GroupG), their result-level names (selectDim,
' groupDim), an accumulated select (SelectG_Acum), the brand filter in WhereG,
' SelectGPob/GroupGPob filled only when is_CuboPoblacion() is True, and
' SelectGPob2/GroupGPob2/WhereGPob2, which use the aliases a and b. Each dimension arrives wrapped
' in apostrophes and is matched against fixed labels or labels taken from UserInfo. Range and
' grouping dimensions get their SQL from frmTramosComp and frmAgrupados, and a few read stored
' expressions through WebDs.MyReader. The Boolean result becomes False when a needed range,
' grouping or 'Bastidor' brand list is missing.
Imports PELRAVEL_Base

Partial Module Funciones

    ''' <summary>
    ''' Takes dimensiones as a late-bound Object, so UBound and indexing act on whatever array the
    ''' caller passes. Each element is a label still wrapped in apostrophes, such as 'Marca'.
    ''' desdeEfectividad switches 'Tipo Matricula', 'Actividad'/'Catalogado' and 'Servicio' from
    ''' alias-qualified to bare columns. cambioEfectividadTramos keeps the original price, promotion
    ''' and emission column names in the range SQL instead of renaming them to prx, pmx, co2x and
    ''' co2wltpx.
    ''' </summary>
    Private Function ContruirSelectGFromDimensiones(ByVal dimensiones As Object, Optional desdeEfectividad As Boolean = False, Optional ByVal cambioEfectividadTramos As Boolean = False) As Boolean
        ' Starts as True and is turned False only by the 'Bastidor' case and by range or grouping
        ' cases whose SQL comes back empty. A False result can leave the strings partly built with
        ' the dimensions handled up to that point.
        ContruirSelectGFromDimensiones = True 'si todo es ok
        ' Only selectDim and groupDim are cleared here. SelectG, GroupG, SelectG_Acum, WhereG and
        ' the population strings are appended to as they are, so anything they held at entry stays
        ' in front of the new fragments.
        selectDim = "" 'se utiliza para guardar las dimensiones a mostrar en el btwtipyfecha.grupo
        groupDim = ""
        ' Walks the array from index 0 to its upper bound, so columns enter the SQL in the order
        ' the dimensions were chosen. Every fragment ends in a comma (or ' AND ' for WhereGPob2),
        ' so each string keeps a trailing separator when the function returns.
        For nDim As Integer = 0 To UBound(dimensiones) 'bucle para construir el select y group a partir de las dimensiones

            ' Empty slots are skipped entirely, including the population block at the end of the
            ' loop body, so gaps in the array add nothing.
            If dimensiones(nDim) <> "" Then
                ' Select Case takes the first matching Case, and several labels are known only at
                ' run time (UserInfo.Segm3, Segm4 and the nivelesRed names). If one of them equals
                ' a fixed label, the Case written first wins; for example, a Segm3 value of Marca
                ' would be handled as segmento3 because its Case comes before 'Marca'.
                Select Case dimensiones(nDim)
                    ' 'Licencia' is mapped onto the bodytype column, the same column the 'Body
                    ' Type' case uses further down.
                    Case "'Licencia'"
                        SelectG = SelectG & "bodytype,"
                        selectDim = selectDim & "bodytype,"
                        GroupG = GroupG & "bodytype,"
                        groupDim = groupDim & "bodytype,"

                    Case "'Mercado'"
                        ' When agrProducto names this same product level, the select text comes
                        ' from ConstruirSelectG with the label stripped of apostrophes ('Mercado'
                        ' becomes Mercado). The GROUP BY below uses the plain mercado column in
                        ' either branch. Segmento, SubSegmento, Modelo and Versión follow the same
                        ' switch with their own agrProducto values.
                        If agrProducto <> "mercado" Then
                            SelectG = SelectG & "mercado,"
                            selectDim = selectDim & "mercado,"
                        Else
                            ' ConstruirSelectG is called twice with the same argument, once for
                            ' SelectG and once for selectDim, so both strings receive whatever
                            ' text each call returns.
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                        End If
                        GroupG = GroupG & "mercado,"
                        groupDim = groupDim & "mercado,"

                        ' SelectGPob2 and GroupGPob2 address columns through the alias a and give
                        ' each a readable output name. Only market, segment levels, Segm3/Segm4,
                        ' brand, model, 'Región', the four named network levels, province,
                        ' municipality and postal-code cases write to them.
                        SelectGPob2 = SelectGPob2 & "a.mercado as Mercado,"
                        GroupGPob2 = GroupGPob2 & "a.mercado,"

                    Case "'Segmento'"
                        If agrProducto <> "seg" Then
                            SelectG = SelectG & "seg,"
                            selectDim = selectDim & "seg,"
                        Else
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                        End If
                        GroupG = GroupG & "seg,"
                        groupDim = groupDim & "seg,"

                        SelectGPob2 = SelectGPob2 & "a.seg as Segmento,"
                        GroupGPob2 = GroupGPob2 & "a.seg,"

                    Case "'SubSegmento'"
                        If agrProducto <> "subseg" Then
                            SelectG = SelectG & "subseg,"
                            selectDim = selectDim & "subseg,"
                        Else
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                        End If
                        GroupG = GroupG & "subseg,"
                        groupDim = groupDim & "subseg,"

                        SelectGPob2 = SelectGPob2 & "a.subseg as Subsegmento,"
                        GroupGPob2 = GroupGPob2 & "a.subseg,"

                    ' The Case value is rebuilt from UserInfo.Segm3 each time it is tested. The
                    ' label the user sees for this extra segment level therefore comes from the
                    ' user profile, while the column read is segmento3.
                    Case "'" & UserInfo.Segm3 & "'"
                        SelectG = SelectG & "segmento3,"
                        selectDim = selectDim & "segmento3,"
                        GroupG = GroupG & "segmento3,"
                        groupDim = groupDim & "segmento3,"
                        ' The output name in SelectGPob2 is the Segm3 label itself, placed after
                        ' as without brackets, while the grouped column stays a.segmento3.
                        SelectGPob2 = SelectGPob2 & "a." & "segmento3" & " as " & UserInfo.Segm3 & ","
                        GroupGPob2 = GroupGPob2 & "a.segmento3,"

                    Case "'" & UserInfo.Segm4 & "'"
                        SelectG = SelectG & "segmento4,"
                        selectDim = selectDim & "segmento4,"
                        GroupG = GroupG & "segmento4,"
                        groupDim = groupDim & "segmento4,"
                        SelectGPob2 = SelectGPob2 & "a." & "segmento4" & " as " & UserInfo.Segm4 & ","
                        GroupGPob2 = GroupGPob2 & "a.segmento4,"

                    Case "'Marca'"
                        If agrProducto <> "marca" Then
                            SelectG = SelectG & "marca,"
                            selectDim = selectDim & "marca,"
                            GroupG = GroupG & "marca,"
                            groupDim = groupDim & "marca,"
                        Else
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                        End If


                        GroupG = GroupG & "marca,"
                        groupDim = groupDim & "marca,"
                        SelectGPob2 = SelectGPob2 & "a.marca as Marca,"
                        GroupGPob2 = GroupGPob2 & "a.marca,"
                    Case "'Modelo'"
                        If agrProducto <> "modelo" Then
                            SelectG = SelectG & "modelo,"
                            selectDim = selectDim & "modelo,"
                        Else
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                        End If

                        GroupG = GroupG & "modelo,"
                        groupDim = groupDim & "modelo,"
                        SelectGPob2 = SelectGPob2 & "a.modelo as Modelo,"
                        GroupGPob2 = GroupGPob2 & "a.modelo,"
                    Case "'Variante'"
                        ' The parts of the variante label depend on UserInfo.LevelDataKey. 'Modelo
                        ' + Fuel + Motor' joins brand, model, fuel, cc and cv; 'Modelo + Fuel'
                        ' uses only brand, model and fuel; any other key also inserts bodytype
                        ' between model and fuel.
                        Select Case UserInfo.LevelDataKey
                            Case "Modelo + Fuel + Motor"
                                ' STR() right-justifies numbers in a ten-character field. A cc of
                                ' 1598 therefore enters the label as six spaces then 1598 followed
                                ' by ' cc. ', and cv 110 as seven spaces then 110 followed by '
                                ' cv.'.
                                SelectG = SelectG & "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as 'variante',"
                                selectDim = selectDim & "[variante]" & ","
                                ' GROUP BY repeats the whole expression rather than the alias,
                                ' because SQL Server cannot group by a select-list alias.
                                ' selectDim and groupDim use [variante], the name the column
                                ' carries in the result of SelectG.
                                GroupG = GroupG & "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.')" & ","
                                groupDim = groupDim & "[variante]" & ","
                            Case "Modelo + Fuel"
                                SelectG = SelectG & "(marca+' '+ modelo+' '+fuel) as 'variante',"
                                selectDim = selectDim & "[variante]" & ","
                                GroupG = GroupG & "(marca+' '+ modelo+' '+fuel)" & ","
                                groupDim = groupDim & "[variante]" & ","
                            Case Else
                                SelectG = SelectG & "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as 'variante',"
                                selectDim = selectDim & "[variante]" & ","
                                GroupG = GroupG & "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.')" & ","
                                groupDim = groupDim & "[variante]" & ","
                        End Select

                    Case "'Variante2'"
                        Dim ds As DataSet
                        ' The VARIANTE2 expression is read from sqlCompose for the current product
                        ' and database. Apostrophes in both values are doubled so they stay inside
                        ' their SQL string literals; for example, a product O'X is sent as 'O''X'.
                        ds = WebDs.MyReader("SELECT strSQL from administracionOnline.dbo.sqlCompose where PRODUCT='" & Replace(UserInfo.Product, "'", "''") & "' AND BBDD='" & Replace(UserInfo.DataBase, "'", "''") & "' AND VALOR='VARIANTE2'", True, "<DB_ACCESS_KEY>", "VARIANTE2", UserInfo.DataBase)
                        ' Only exactly one matching row is used. With zero or several rows, this
                        ' dimension adds no fragment and the user is shown a message.
                        If ds.Tables("VARIANTE2").Rows.Count = 1 Then
                            ' The stored strSQL text is inserted verbatim as the select
                            ' expression, aliased variante2, and again as the GROUP BY expression.
                            ' It must therefore be a single scalar expression over the source
                            ' columns.
                            Dim sqlVariante2 As String = ds.Tables("VARIANTE2").Rows(0).Item("strSQL")
                            SelectG = SelectG & sqlVariante2 & " as 'variante2',"
                            selectDim = selectDim & "[variante2]" & ","
                            GroupG = GroupG & sqlVariante2 & ","
                            groupDim = groupDim & "[variante2]" & ","
                        Else
                            MsgBox("No existe registro en la tabla 'sqlCompose' para 'Variante2', no se puede crear esta dimensión." & vbCrLf & "Contacte con PELRAVEL", , "Error")
                        End If
                    Case "'Cubicaje'"
                        Select Case UserInfo.LevelDataKey
                            Case "Modelo + Fuel + Motor"
                                ' Converts cc to litres with one decimal: 1598 / 1000.0 = 1.598,
                                ' ROUND gives 1.600, DECIMAL(5,1) gives 1.6, and the cast yields
                                ' the text '1.6'. GROUP BY repeats the same expression because the
                                ' alias cubicaje cannot be used there.
                                SelectG = SelectG & "Cast(CONVERT(DECIMAL(5,1),round((cc / 1000.0),1)) as nvarchar(5)) AS  cubicaje,"
                                selectDim = selectDim & "[cubicaje]" & ","
                                GroupG = GroupG & "Cast(CONVERT(DECIMAL(5,1),round((cc / 1000.0),1)) as nvarchar(5)),"
                                groupDim = groupDim & "[cubicaje]" & ","
                            Case "Modelo + Fuel"
                                ' With 'Modelo + Fuel' the constant 'ND' is selected instead. A
                                ' constant needs no GROUP BY entry, so GroupG and groupDim are
                                ' left untouched and only selectDim gains [cubicaje].
                                SelectG = SelectG & "'ND' as cubicaje," 'valor informado para que se pueda ver más cosas
                                selectDim = selectDim & "[cubicaje]" & ","
                            Case Else
                                SelectG = SelectG & "Cast(CONVERT(DECIMAL(5,1),round((cc / 1000.0),1)) as nvarchar(5)) AS  cubicaje,"
                                selectDim = selectDim & "[cubicaje]" & ","
                                GroupG = GroupG & "Cast(CONVERT(DECIMAL(5,1),round((cc / 1000.0),1)) as nvarchar(5)),"
                                groupDim = groupDim & "[cubicaje]" & ","
                        End Select
                    Case "'Real/Prev.'" 'usado por los llamados de efectividad al pasarle a partir de la variable "tipoInfo"
                        ' [Real/Prev.] is taken as a column already present in the source,
                        ' bracketed because the name contains a slash and a dot.
                        SelectG = SelectG & "[Real/Prev.],"
                        GroupG = GroupG & "[Real/Prev.],"
                        selectDim = selectDim & "[Real/Prev.],"
                        groupDim = groupDim & "[Real/Prev.],"
                    Case "'Versión'"
                        ' Same agrProducto switch as the other product levels, except that
                        ' 'Versión' adds nothing to the population-2 strings.
                        If agrProducto <> "version" Then
                            SelectG = SelectG & "version,"
                            selectDim = selectDim & "version,"
                        Else
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(nDim), "'", ""))
                        End If

                        GroupG = GroupG & "version,"
                        groupDim = groupDim & "version,"
                    Case "'Marca / Modelo'"
                        ' 'Marca / Modelo' and 'Marca y Modelo' select the same brand-plus-model
                        ' text under two different aliases. GROUP BY repeats the expression
                        ' because an alias cannot be used there.
                        SelectG = SelectG & "(marca+' '+modelo) as 'marca / modelo',"
                        GroupG = GroupG & "(marca+' '+modelo)" & ","
                        selectDim = selectDim & "[marca / modelo],"
                        groupDim = groupDim & "[marca / modelo],"

                    Case "'Marca y Modelo'"
                        SelectG = SelectG & "(marca+' '+modelo) as 'marca y modelo',"
                        GroupG = GroupG & "(marca+' '+modelo)" & ","
                        selectDim = selectDim & "[marca y modelo],"
                        groupDim = groupDim & "[marca y modelo],"
                    Case "'Marca Modelo BT'"
                        ' For example, marca X, modelo Y and bodytype Z give 'X Y Z'. Under SQL
                        ' Server's default CONCAT_NULL_YIELDS_NULL setting, a NULL in any part
                        ' makes the whole label NULL.
                        SelectG = SelectG & "(marca+' '+modelo+' '+bodytype) as 'Marca Modelo BT',"
                        GroupG = GroupG & "(marca+' '+modelo+' '+bodytype)" & ","
                        selectDim = selectDim & "[Marca Modelo BT],"
                        groupDim = groupDim & "[Marca Modelo BT],"
                    Case "'Mar / Mod / Ver'"
                        SelectG = SelectG & "(marca+' '+modelo+' '+version) as 'marca / modelo / version',"
                        GroupG = GroupG & "(marca+' '+modelo+' '+version)" & ","
                        selectDim = selectDim & "[marca / modelo / version],"
                        groupDim = groupDim & "[marca / modelo / version],"

                    Case "'Serie'", "'Model Year'"
                        ' 'Serie' and 'Model Year' share one column. The select converts modelyear
                        ' to STR text while GROUP BY keeps the raw column, which SQL Server
                        ' accepts because the select expression depends only on a grouped column.
                        SelectG = SelectG & "str(modelyear) as modelyear,"
                        GroupG = GroupG & "modelyear" & ","
                        selectDim = selectDim & "modelyear,"
                        groupDim = groupDim & "modelyear,"
                    Case "'Año Inicial'", "'Año Serie'", "'Año Cese'"
                        ' The three year labels (initial, series and end) all read the same
                        ' serieanio column, so they differ only in the label the user picked.
                        SelectG = SelectG & "str(serieanio) as serieanio,"
                        GroupG = GroupG & "serieanio" & ","
                        selectDim = selectDim & "serieanio,"
                        groupDim = groupDim & "serieanio,"
                    Case "'Mes Inicial'", "'Mes Serie'", "'Mes Cese'"
                        ' The same sharing applies to the three month labels: all map to seriemes,
                        ' selected without conversion.
                        SelectG = SelectG & "seriemes,"
                        GroupG = GroupG & "seriemes" & ","
                        selectDim = selectDim & "seriemes,"
                        groupDim = groupDim & "seriemes,"
                    Case "'Body Type'"
                        SelectG = SelectG & "bodytype,"
                        GroupG = GroupG & "bodytype,"
                        selectDim = selectDim & "bodytype,"
                        groupDim = groupDim & "bodytype,"
                    Case "'Nº Ptas'", "'Ciclos'"
                        ' 'Nº Ptas' and 'Ciclos' both map to nptas. Here GROUP BY repeats
                        ' str(nptas), while numcil and nplaz below group by the raw column.
                        SelectG = SelectG & "str(nptas) as nptas,"
                        GroupG = GroupG & "str(nptas)" & ","
                        selectDim = selectDim & "nptas,"
                        groupDim = groupDim & "nptas,"
                    Case "'Nº Cilindros'"
                        SelectG = SelectG & "str(numcil) as numcil,"
                        GroupG = GroupG & "numcil,"
                        selectDim = selectDim & "numcil,"
                        groupDim = groupDim & "numcil,"
                    Case "'Nº Plazas'"
                        SelectG = SelectG & "str(nplaz) as nplaz,"
                        GroupG = GroupG & "nplaz,"
                        selectDim = selectDim & "nplaz,"
                        groupDim = groupDim & "nplaz,"
                    Case "'Tracción'"
                        SelectG = SelectG & "traccion,"
                        GroupG = GroupG & "traccion,"

                        selectDim = selectDim & "traccion,"
                        groupDim = groupDim & "traccion,"
                    Case "'CV'"
                        ' padleft is a scalar function in the administraciononline database,
                        ' called with the column, a space and 5. selectDim and groupDim carry the
                        ' full expression (with its alias in selectDim) instead of a short name as
                        ' most other cases do.
                        SelectG = SelectG & "administraciononline.dbo.padleft(CV,' ',5) as cv,"
                        GroupG = GroupG & "administraciononline.dbo.padleft(CV,' ',5)" & ","
                        selectDim = selectDim & "administraciononline.dbo.padleft(CV,' ',5) as cv,"
                        groupDim = groupDim & "administraciononline.dbo.padleft(CV,' ',5)" & ","

                    Case "'CC'"
                        SelectG = SelectG & "administraciononline.dbo.padleft(CC,' ',5) as cc,"
                        GroupG = GroupG & "administraciononline.dbo.padleft(CC,' ',5)" & ","
                        selectDim = selectDim & "administraciononline.dbo.padleft(CC,' ',5) as cc,"
                        groupDim = groupDim & "administraciononline.dbo.padleft(CC,' ',5)" & ","

                    Case "'Bastidor'"
                        SelectG = SelectG & "bastidor,"
                        GroupG = GroupG & "bastidor" & ","
                        selectDim = selectDim & "bastidor,"
                        groupDim = groupDim & "bastidor,"
                        ' GetMarcasBastidor is called once to test and again to build the filter.
                        ' Its text is placed inside IN (...), so it must already be a
                        ' comma-separated list of brand values, and it narrows WhereG to those
                        ' brands.
                        If GetMarcasBastidor().Length > 0 Then
                            WhereG = WhereG & " and marca in (" & GetMarcasBastidor() & ") "
                        Else
                            ' An empty brand list warns the user and sets the result to False. The
                            ' loop still goes on with the remaining dimensions, whereas the range
                            ' cases leave with Exit For.
                            MsgBox("El usuario no tiene acceso a bastidores", MsgBoxStyle.Information)
                            ContruirSelectGFromDimensiones = False
                        End If

                    Case "'Homologación'"
                        SelectG = SelectG & "homologacion,"
                        GroupG = GroupG & "homologacion" & ","
                        selectDim = selectDim & "homologacion,"
                        groupDim = groupDim & "homologacion,"

                    Case "'Tipo Vehículo'"
                        SelectG = SelectG & "tipo_vehiculo,"
                        GroupG = GroupG & "tipo_vehiculo" & ","
                        selectDim = selectDim & "tipo_vehiculo,"
                        groupDim = groupDim & "tipo_vehiculo,"

                    Case "'Niv.Emisiones'"
                        SelectG = SelectG & "ADIC1,"
                        GroupG = GroupG & "ADIC1" & ","
                        selectDim = selectDim & "ADIC1,"
                        groupDim = groupDim & "ADIC1,"

                    Case "'Región'"
                        ' 'Región' is the first territorial case here that also writes to the
                        ' population-2 strings, including a join condition.
                        SelectG = SelectG & "rnombre,"
                        GroupG = GroupG & "rnombre" & ","
                        selectDim = selectDim & "rnombre,"
                        groupDim = groupDim & "rnombre,"
                        SelectGPob2 = SelectGPob2 & "a.rnombre as Región,"
                        ' Each population-2 territorial dimension adds an equality join between
                        ' the a and b sides. Every condition ends with ' AND ', so WhereGPob2
                        ' keeps a trailing AND.
                        WhereGPob2 = WhereGPob2 & "a.rnombre=b.rnombre AND "
                        GroupGPob2 = GroupGPob2 & "a.rnombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel1 & "'"
                        ' When agrTerritorio already names anombre, nothing is added to the four
                        ' main strings for this level, but the population-2 strings below are
                        ' filled in either case. The same test guards znombre, cnombre and pnombre
                        ' in the next three levels.
                        If agrTerritorio <> "anombre" Then SelectG = SelectG & "anombre,"  'Area
                        If agrTerritorio <> "anombre" Then selectDim = selectDim & "anombre,"  'Area
                        If agrTerritorio <> "anombre" Then GroupG = GroupG & "anombre,"  'Area
                        If agrTerritorio <> "anombre" Then groupDim = groupDim & "anombre,"  'Area
                        ' The output name [Area Manager] is bracketed because of the space; the
                        ' following levels use Zona, Concesión and [Pto.Venta].
                        SelectGPob2 = SelectGPob2 & "a.anombre as [Area Manager],"
                        WhereGPob2 = WhereGPob2 & "a.anombre=b.anombre AND "
                        GroupGPob2 = GroupGPob2 & "a.anombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel2 & "'"
                        If agrTerritorio <> "znombre" Then SelectG = SelectG & "znombre,"  'Zona
                        If agrTerritorio <> "znombre" Then selectDim = selectDim & "znombre,"  'Zona
                        If agrTerritorio <> "znombre" Then GroupG = GroupG & "znombre,"  'Zona
                        If agrTerritorio <> "znombre" Then groupDim = groupDim & "znombre,"  'Zona
                        SelectGPob2 = SelectGPob2 & "a.znombre as Zona,"
                        WhereGPob2 = WhereGPob2 & "a.znombre=b.znombre AND "
                        GroupGPob2 = GroupGPob2 & "a.znombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel3 & "'"
                        If agrTerritorio <> "cnombre" Then SelectG = SelectG & "cnombre,"  'Concesión
                        If agrTerritorio <> "cnombre" Then selectDim = selectDim & "cnombre,"  'Concesión
                        If agrTerritorio <> "cnombre" Then GroupG = GroupG & "cnombre,"
                        If agrTerritorio <> "cnombre" Then groupDim = groupDim & "cnombre,"
                        SelectGPob2 = SelectGPob2 & "a.cnombre as Concesión,"
                        WhereGPob2 = WhereGPob2 & "a.cnombre=b.cnombre AND "
                        GroupGPob2 = GroupGPob2 & "a.cnombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel4 & "'"
                        If agrTerritorio <> "pnombre" Then SelectG = SelectG & "pnombre,"  'Pto.Venta
                        If agrTerritorio <> "pnombre" Then selectDim = selectDim & "pnombre,"  'Pto.Venta
                        If agrTerritorio <> "pnombre" Then GroupG = GroupG & "pnombre,"  'Pto.Venta
                        If agrTerritorio <> "pnombre" Then groupDim = groupDim & "pnombre,"  'Pto.Venta
                        SelectGPob2 = SelectGPob2 & "a.pnombre as [Pto.Venta],"
                        WhereGPob2 = WhereGPob2 & "a.pnombre=b.pnombre AND "
                        GroupGPob2 = GroupGPob2 & "a.pnombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel3_Cod & "'"
                        ' The _Cod, _DimConc and _Id variants of the network levels write only to
                        ' the four main strings; none of them adds anything to the population-2
                        ' strings.
                        SelectG = SelectG & "codconcesion,"
                        GroupG = GroupG & "codconcesion,"
                        selectDim = selectDim & "codconcesion,"
                        groupDim = groupDim & "codconcesion,"
                    Case "'" & UserInfo.nivelesRed.Nivel3_DimConc & "'"
                        ' Joins code and name with a hyphen: for example, codconcesion C12 and
                        ' cnombre Norte give 'C12-Norte' under the alias codcnombre, and GROUP BY
                        ' repeats the expression.
                        SelectG = SelectG & "codconcesion + '-' + cnombre as codcnombre,"
                        GroupG = GroupG & "codconcesion + '-' + cnombre,"
                        selectDim = selectDim & "codconcesion + '-' + cnombre as codcnombre,"
                        groupDim = groupDim & "codconcesion + '-' + cnombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel4_DimConc & "'"
                        SelectG = SelectG & "codpv + '-' + pnombre as codpnombre,"
                        GroupG = GroupG & "codpv + '-' + pnombre,"
                        selectDim = selectDim & "codpv + '-' + pnombre as codpnombre,"
                        groupDim = groupDim & "codpv + '-' + pnombre,"
                    Case "'" & UserInfo.nivelesRed.Nivel4_Cod & "'"
                        SelectG = SelectG & "codpv,"
                        GroupG = GroupG & "codpv,"
                        selectDim = selectDim & "codpv,"
                        groupDim = groupDim & "codpv,"
                    Case "'" & UserInfo.nivelesRed.Nivel1_Id & "'"
                        ' STR pads to ten characters, so LTRIM/RTRIM bring idarma 42 back to '42'.
                        ' GROUP BY repeats the trimmed expression.
                        SelectG = SelectG & "ltrim(rtrim(str(idarma))) as idarma,"
                        GroupG = GroupG & "ltrim(rtrim(str(idarma))),"
                        selectDim = selectDim & "ltrim(rtrim(str(idarma))) as idarma,"
                        groupDim = groupDim & "ltrim(rtrim(str(idarma))),"
                    Case "'" & UserInfo.nivelesRed.Nivel2_Id & "'"
                        SelectG = SelectG & "ltrim(rtrim(str(idzona))) as idzona,"
                        GroupG = GroupG & "ltrim(rtrim(str(idzona))),"
                        selectDim = selectDim & "ltrim(rtrim(str(idzona))) as idzona,"
                        groupDim = groupDim & "ltrim(rtrim(str(idzona))),"
                    Case "'" & UserInfo.nivelesRed.Nivel3_Id & "'"
                        ' Unlike idarma and idzona, idconcesion and idpv are not trimmed, so 57
                        ' comes out as a ten-character value with eight leading spaces.
                        SelectG = SelectG & "str(idconcesion) as idconcesion,"
                        GroupG = GroupG & "str(idconcesion),"
                        selectDim = selectDim & "str(idconcesion) as idconcesion,"
                        groupDim = groupDim & "str(idconcesion),"
                    Case "'" & UserInfo.nivelesRed.Nivel4_Id & "'"
                        SelectG = SelectG & "str(idpv) as idpv,"
                        GroupG = GroupG & "str(idpv),"
                        selectDim = selectDim & "str(idpv) as idpv,"
                        groupDim = groupDim & "str(idpv),"
                    Case "'Provincia'"
                        SelectG = SelectG & "nprov,"
                        GroupG = GroupG & "nprov,"
                        selectDim = selectDim & "nprov,"
                        groupDim = groupDim & "nprov,"
                        SelectGPob2 = SelectGPob2 & "a.nprov as Provincia,"
                        WhereGPob2 = WhereGPob2 & "a.nprov=b.nprov AND "
                        GroupGPob2 = GroupGPob2 & "a.nprov,"
                    Case "'Municipio'"
                        ' 'Municipio', 'Municipio-Cp' and 'Cp' qualify their columns with m, so
                        ' the caller's FROM clause must expose the source under the alias m.
                        SelectG = SelectG & "m.nmuni,"
                        GroupG = GroupG & "m.nmuni,"
                        selectDim = selectDim & "m.nmuni,"
                        groupDim = groupDim & "m.nmuni,"
                        SelectGPob2 = SelectGPob2 & "a.nmuni as Municipio,"
                        WhereGPob2 = WhereGPob2 & "a.nmuni=b.nmuni AND "
                        GroupGPob2 = GroupGPob2 & "a.nmuni,"

                    Case "'Municipio-Cp'"
                        ' The postal code is zero-padded to five digits: cpost 8001 becomes
                        ' '000008001', and RIGHT(...,5) keeps '08001'. The label reads Town-08001
                        ' under the alias nmunicp.
                        SelectG = SelectG & "m.nmuni + '-' + right('00000'+convert(varchar(5),m.cpost),5) as nmunicp,"
                        GroupG = GroupG & "m.nmuni + '-' + right('00000'+convert(varchar(5),m.cpost),5)" & ","
                        selectDim = selectDim & "m.nmuni + '-' + right('00000'+convert(varchar(5),m.cpost),5)" & ","
                        groupDim = groupDim & "m.nmuni + '-' + right('00000'+convert(varchar(5),m.cpost),5)" & ","
                        SelectGPob2 = SelectGPob2 & "a.nmuni + '-' + right('00000'+convert(varchar(5),a.cpost),5) as nmunicp,"
                        WhereGPob2 = WhereGPob2 & "a.nmuni=b.nmuni AND a.cpost=b.cpost AND "
                        ' On the population-2 side the label is rebuilt from a.nmuni and a.cpost.
                        ' Grouping and joining use the two columns separately instead of the
                        ' composite text.
                        GroupGPob2 = GroupGPob2 & "a.nmuni,a.cpost,"

                    Case "'Cp'"
                        SelectG = SelectG & "right('00000'+convert(varchar(5),m.cpost),5) as cpost,"
                        GroupG = GroupG & "right('00000'+convert(varchar(5),m.cpost),5)" & ","
                        selectDim = selectDim & "right('00000'+convert(varchar(5),m.cpost),5) as cpost,"
                        groupDim = groupDim & "right('00000'+convert(varchar(5),m.cpost),5)" & ","
                        ' Here a.cpost is selected raw, without the zero padding applied to
                        ' m.cpost in SelectG.
                        SelectGPob2 = SelectGPob2 & "a.cpost as CP,"
                        WhereGPob2 = WhereGPob2 & "a.cpost=b.cpost AND "
                        GroupGPob2 = GroupGPob2 & "a.cpost,"
                    Case "'Canales'"
                        SelectG = SelectG & "canales,"
                        GroupG = GroupG & "canales,"
                        selectDim = selectDim & "canales,"
                        groupDim = groupDim & "canales,"
                    Case "'Dsg SubCanales'"
                        SelectG = SelectG & "desgsubcanal,"
                        GroupG = GroupG & "desgsubcanal,"
                        selectDim = selectDim & "desgsubcanal,"
                        groupDim = groupDim & "desgsubcanal,"
                    Case "'SubCanales'"
                        SelectG = SelectG & "subcanal,"
                        GroupG = GroupG & "subcanal,"
                        selectDim = selectDim & "subcanal,"
                        groupDim = groupDim & "subcanal,"

                    Case "'Tipo Matricula'"
                        If Not desdeEfectividad Then
                            ' Outside the efectividad path the column is qualified with the alias
                            ' CLSMAT, so the main query must provide a source under that name.
                            ' selectDim and groupDim use the bare clsmat in both branches.
                            SelectG = SelectG & "CLSMAT.clsmat as clsmat,"
                            GroupG = GroupG & "CLSMAT.clsmat,"
                            selectDim = selectDim & "clsmat,"
                            groupDim = groupDim & "clsmat,"
                        Else
                            ' From efectividad the bare column is used, so clsmat must resolve
                            ' without the CLSMAT alias.
                            SelectG = SelectG & "clsmat as clsmat,"
                            GroupG = GroupG & "clsmat,"
                            selectDim = selectDim & "clsmat,"
                            groupDim = groupDim & "clsmat,"
                        End If

                    Case "'Actividad'", "'Catalogado'"
                        If Not desdeEfectividad Then
                            ' 'Actividad' and 'Catalogado' share pfpj. The same
                            ' qualified-versus-bare switch applies with the alias ACTIV here, and
                            ' with SERV for 'Servicio' below.
                            SelectG = SelectG & "ACTIV.pfpj,"
                            GroupG = GroupG & "ACTIV.pfpj,"
                            selectDim = selectDim & "pfpj,"
                            groupDim = groupDim & "pfpj,"
                        Else
                            SelectG = SelectG & "pfpj,"
                            GroupG = GroupG & "pfpj,"
                            selectDim = selectDim & "pfpj,"
                            groupDim = groupDim & "pfpj,"
                        End If

                    Case "'Servicio'"
                        If Not desdeEfectividad Then
                            SelectG = SelectG & "SERV.servicio,"
                            GroupG = GroupG & "SERV.servicio,"
                            selectDim = selectDim & "servicio,"
                            groupDim = groupDim & "servicio,"
                        Else
                            SelectG = SelectG & "servicio,"
                            GroupG = GroupG & "servicio,"
                            selectDim = selectDim & "servicio,"
                            groupDim = groupDim & "servicio,"
                        End If

                    Case "'Cilindrada'"
                        ' FillSqlTramos returns the SQL text of the cc ranges. It goes into
                        ' SelectG and SelectG_Acum unchanged, while selectDim and groupDim refer
                        ' to it as trCCAg.
                        Dim resp As String = frmTramosComp.FillSqlTramos("CC")
                        ' An empty answer means no ranges are defined. The user is warned, the
                        ' result becomes False, and Exit For stops the loop, so this and every
                        ' later dimension add nothing, including to the population strings.
                        If resp = "" Then MsgBox("No hay tramos de cilindrada", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        ' GROUP BY uses the raw cc column. The range text in the select list can
                        ' then be accepted because it depends only on a grouped column.
                        GroupG = GroupG & "cc,"
                        selectDim = selectDim & "trCCAg,"
                        groupDim = groupDim & "trCCAg,"
                        ' SelectG_Acum receives the same range text as SelectG, so the accumulated
                        ' select exposes the same range column.
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Potencia'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("CV")
                        If resp = "" Then MsgBox("No hay tramos de potencia", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "cv,"
                        selectDim = selectDim & "trCVAg,"
                        groupDim = groupDim & "trCVAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Tara'"
                        ' The other range cases follow the same pattern, each with its own range
                        ' key, raw GROUP BY column and result name: PESO/peso/trPesoAg,
                        ' BATALLA/batalla, PMA/pma, ALTURA/altura, LONGITUD/longitud and
                        ' ANCHURA/anchura.
                        Dim resp As String = frmTramosComp.FillSqlTramos("PESO")
                        If resp = "" Then MsgBox("No hay tramos de peso", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "peso,"
                        selectDim = selectDim & "trPesoAg,"
                        groupDim = groupDim & "trPesoAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Batalla'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("BATALLA")
                        If resp = "" Then MsgBox("No hay tramos de batalla", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "batalla,"
                        selectDim = selectDim & "trBatallaAg,"
                        groupDim = groupDim & "trBatallaAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'PMA'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("PMA")
                        If resp = "" Then MsgBox("No hay tramos de PMA", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "pma,"
                        selectDim = selectDim & "trPMAAg,"
                        groupDim = groupDim & "trPMAAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Altura'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("ALTURA")
                        If resp = "" Then MsgBox("No hay tramos de Altura", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "altura,"
                        selectDim = selectDim & "trAlturaAg,"
                        groupDim = groupDim & "trAlturaAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Longitud'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("LONGITUD")
                        If resp = "" Then MsgBox("No hay tramos de Longitud", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "longitud,"
                        selectDim = selectDim & "trLongitudAg,"
                        groupDim = groupDim & "trLongitudAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Anchura'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("ANCHURA")
                        If resp = "" Then MsgBox("No hay tramos de Anchura", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "anchura,"
                        selectDim = selectDim & "trAnchuraAg,"
                        groupDim = groupDim & "trAnchuraAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Autonomía Elect.'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("AUTONOMIA ELECTRICOS")
                        If resp = "" Then MsgBox("No hay tramos de autonomía de eléctricos", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        ' For electric range, the GROUP BY column is KMRange, a name unrelated to
                        ' the range key 'AUTONOMIA ELECTRICOS' passed to FillSqlTramos.
                        GroupG = GroupG & "KMRange,"
                        selectDim = selectDim & "trAutonElectrAg,"
                        groupDim = groupDim & "trAutonElectrAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Etiqueta'"
                        ' Fixed columns such as ECO_Classification and EuroNCAP are used as they
                        ' are in all four main strings.
                        SelectG = SelectG & "ECO_Classification,"
                        GroupG = GroupG & "ECO_Classification,"
                        selectDim = selectDim & "ECO_Classification,"
                        groupDim = groupDim & "ECO_Classification,"
                    Case "'Estrellas NCAP'"
                        SelectG = SelectG & "EuroNCAP,"
                        GroupG = GroupG & "EuroNCAP,"
                        selectDim = selectDim & "EuroNCAP,"
                        groupDim = groupDim & "EuroNCAP,"

                    Case "'Precio'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("PRECIO")
                        If resp = "" Then MsgBox("No hay tramos de precio", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        ' With cambioEfectividadTramos the range SQL is used as returned and
                        ' grouped by precio. Otherwise every occurrence of the text precio is
                        ' replaced by prx and grouping is by prx; for example, 'precio < 20000'
                        ' becomes 'prx < 20000'.
                        If cambioEfectividadTramos Then 'por que se pide en el momento de hacerlo, para que el siguiente informe heredado si pida por defecto la mismam asi cosa
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "precio,"
                        Else
                            ' String.Replace here is ordinal and case-sensitive, so only the exact
                            ' lower-case text precio is rewritten; Precio or PRECIO stay as they
                            ' are. The rewritten text is also what SelectG_Acum receives.
                            resp = resp.Replace("precio", "prx")
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "prx,"
                        End If
                        selectDim = selectDim & "trPrecioAg,"
                        groupDim = groupDim & "trPrecioAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Promoción'", "'Precio descuento'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("PROMOCIÓN")
                        If resp = "" Then MsgBox("No hay tramos de promoción", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        If cambioEfectividadTramos Then
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "promocion,"
                        Else
                            ' Same renaming as for price, with promocion becoming pmx. The range
                            ' key passed is 'PROMOCIÓN' with an accent, and both the 'Promoción'
                            ' and 'Precio descuento' labels reach this case.
                            resp = resp.Replace("promocion", "pmx")
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "pmx,"
                        End If
                        selectDim = selectDim & "trPrecioDescAg,"
                        groupDim = groupDim & "trPrecioDescAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Edad Usado'"
                        ' DATEADD treats edad_usado as months. Above 144 months (12 years) the
                        ' label is '12 años o más'; otherwise it is the year reached by going
                        ' edad_usado months back from fecha. For example, 30 months back from a
                        ' fecha in March of year Y gives September of Y-3, so AnioVO is that year
                        ' as trimmed text. Exactly 144 still yields a year.
                        SelectG = SelectG & "AnioVO=case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,edad_usado as EdadVO,"
                        GroupG = GroupG & "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,edad_usado,"
                        ' This one dimension adds two result columns, so selectDim and groupDim
                        ' each gain AnioVO and edad_usado. GROUP BY repeats the CASE expression
                        ' because the alias AnioVO cannot be used there.
                        selectDim = selectDim & "AnioVO,edad_usado,"
                        groupDim = groupDim & "AnioVO,edad_usado,"

                    Case "'Edad VN'"
                        SelectG = SelectG & "edad_vn,"
                        GroupG = GroupG & "edad_vn,"
                        selectDim = selectDim & "edad_vn,"
                        groupDim = groupDim & "edad_vn,"

                    Case "'Tr. Edad Usado'"
                        ' FillSqlTramos is called once and its text goes into SelectG and SelectG_Acum.
                        ' GROUP BY uses the raw age, as in the other range cases.
                        Dim resp As String = frmTramosComp.FillSqlTramos("EDAD USADO")
                        If resp = "" Then MsgBox("No hay tramos de edad usado", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "edad_usado" & ","
                        SelectG_Acum = SelectG_Acum & resp & ","
                        selectDim = selectDim & "trUsadoAg,"
                        groupDim = groupDim & "trUsadoAg,"

                    Case "'Tr. Edad VN'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("EDAD VN")
                        If resp = "" Then MsgBox("No hay tramos de edad VN", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "edad_vn" & ","
                        SelectG_Acum = SelectG_Acum & resp & ","
                        selectDim = selectDim & "trVNAg,"
                        groupDim = groupDim & "trVNAg,"

                    Case "'Agrupados Canales'"
                        ' The grouping cases take their SQL from frmAgrupados.FillSqlAgrupados
                        ' with a group key but otherwise follow the range pattern. The text goes
                        ' into SelectG and SelectG_Acum, the raw column into GroupG, and a tr…Ag
                        ' name into selectDim and groupDim. An empty answer ends the loop with
                        ' False.
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("CANALES")
                        If resp = "" Then MsgBox("No hay agrupados de canales", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "canales,"
                        selectDim = selectDim & "trCanalesAg,"
                        groupDim = groupDim & "trCanalesAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrp SubSegmentos'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("SUBSEGMENTOS")
                        If resp = "" Then MsgBox("No hay agrupados de subsegmentos", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "subseg,"
                        selectDim = selectDim & "trSubSegmentosAg,"
                        groupDim = groupDim & "trSubSegmentosAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrp Segmentos'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("SEGMENTOS")
                        If resp = "" Then MsgBox("No hay agrupados de segmentos", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "seg,"
                        selectDim = selectDim & "trSegmentosAg,"
                        groupDim = groupDim & "trSegmentosAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrp Mercados'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("MERCADOS")
                        If resp = "" Then MsgBox("No hay agrupados de mercados", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "mercado,"
                        selectDim = selectDim & "trMercadosAg,"
                        groupDim = groupDim & "trMercadosAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrp Subcanales'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("SUBCANALES")
                        If resp = "" Then MsgBox("No hay agrupados de Subcanales", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "SUBCANAL,"
                        selectDim = selectDim & "trSubCanalesAg,"
                        groupDim = groupDim & "trSubCanalesAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Emisiones'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("EMISIONES")
                        If resp = "" Then MsgBox("No hay tramos de emisiones", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        If cambioEfectividadTramos Then 'por si viene desde el informe de cambio para tipo efectividad
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "emisiones,"
                        Else
                            ' On the path without cambioEfectividadTramos, emisiones is renamed
                            ' co2x and grouped by co2x; the WLTP case below renames emisiones_WLTP
                            ' to co2wltpx in the same way.
                            resp = resp.Replace("emisiones", "co2x")
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "co2x,"
                        End If
                        selectDim = selectDim & "trEmisionesAg,"
                        groupDim = groupDim & "trEmisionesAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Emisiones WLTP'"
                        Dim resp As String = frmTramosComp.FillSqlTramos("EMISIONESWLTP")
                        If resp = "" Then MsgBox("No hay tramos de emisiones WLTP", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        If cambioEfectividadTramos Then
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "emisiones_WLTP,"
                        Else
                            resp = resp.Replace("emisiones_WLTP", "co2wltpx")
                            SelectG = SelectG & resp & ","
                            GroupG = GroupG & "co2wltpx,"
                        End If
                        selectDim = selectDim & "trEmisionesWLTPAg,"
                        groupDim = groupDim & "trEmisionesWLTPAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrupados Body Type'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("BODYTYPE")
                        If resp = "" Then MsgBox("No hay agrupados de body type", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "bodyType,"
                        selectDim = selectDim & "trBodyTypeAg,"
                        groupDim = groupDim & "trBodyTypeAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrupados Cambio'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("CAMBIO")
                        If resp = "" Then MsgBox("No hay agrupados de cambio", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "cambio,"
                        selectDim = selectDim & "trCambioAg,"
                        groupDim = groupDim & "trCambioAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrupados Tracción'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("TRACCION")
                        If resp = "" Then MsgBox("No hay agrupados de tracción", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "traccion,"
                        selectDim = selectDim & "trTraccionAg,"
                        groupDim = groupDim & "trTraccionAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrupados Fuel'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("FUEL")
                        If resp = "" Then MsgBox("No hay agrupados de fuel", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        GroupG = GroupG & "fuel,"
                        selectDim = selectDim & "trFuelAg,"
                        groupDim = groupDim & "trFuelAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    Case "'Agrupados Modelo'"
                        Dim resp As String = frmAgrupados.FillSqlAgrupados("MODELO")
                        If resp = "" Then MsgBox("No hay agrupados de modelo", MsgBoxStyle.Exclamation, "Simmix") : ContruirSelectGFromDimensiones = False : Exit For
                        SelectG = SelectG & resp & ","
                        ' Model groups are keyed on two columns, so GroupG receives both marca and
                        ' modelo.
                        GroupG = GroupG & "marca,modelo,"
                        selectDim = selectDim & "trModeloAg,"
                        groupDim = groupDim & "trModeloAg,"
                        SelectG_Acum = SelectG_Acum & resp & ","

                    ' These time labels are matched only so that they add nothing here. Without
                    ' this Case they would reach Case Else and could be added as lower-cased
                    ' column names such as año.
                    Case "'Acumulado'", "'Acum. japonés'", "'Año + Mes'", "'Año'", "'Mes'", "'Año / Mes'", "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'", "'01 / Mes / Año'" 'pal proceso de calculo

                    Case Else
                        If dimensiones(nDim) = "'G.Nivel 1'" OrElse dimensiones(nDim) = "'G.Nivel 2'" OrElse dimensiones(nDim) = "'G.Nivel 3'" Then
                            ' The three 'G.Nivel' labels become bracketed column names with the
                            ' apostrophes removed; for example, 'G.Nivel 2' gives [G.Nivel 2],
                            ' bracketed because of the dot and space.
                            SelectG = SelectG & "[" & Replace(dimensiones(nDim), "'", "") & "],"
                            GroupG = GroupG & "[" & Replace(dimensiones(nDim), "'", "") & "]" & ","
                            selectDim = selectDim & "[" & Replace(dimensiones(nDim), "'", "") & "],"
                            groupDim = groupDim & "[" & Replace(dimensiones(nDim), "'", "") & "]" & ","
                        Else
                            'Grupo de Marcas no tiene dimension en la funcion
                            If is_GrupoMarcas(dimensiones(nDim)) = True Then
                                ' The brand-group select text comes from
                                ' frmAgrupadosMarcas.GenerarSelectGrupoMarcas, called once for
                                ' SelectG and once for selectDim. Nothing is added to GroupG for
                                ' the group expression itself.
                                SelectG = SelectG & frmAgrupadosMarcas.GenerarSelectGrupoMarcas(dimensiones(nDim)) & ","
                                selectDim = selectDim & frmAgrupadosMarcas.GenerarSelectGrupoMarcas(dimensiones(nDim)) & ","

                                ' is_Marca() is called without arguments, so its answer does not
                                ' depend on this dimension. When it returns True, the group lists
                                ' get nothing for this dimension.
                                If is_Marca() = False Then
                                    GroupG = GroupG & "marca" & ","
                                    groupDim = groupDim & "marca" & ","
                                End If

                                'Si no es marca, habrá un group by por marca y subgroup by por grupo de maras

                            Else
                                'Definiciones de años
                                If is_AlgunaDefinicionAño(dimensiones(nDim)) = True Then
                                    ' The dimension keeps its apostrophes, so it already forms a
                                    ' SQL string literal: a label 'Año Fiscal' produces
                                    ' Dimension='Año Fiscal' in the query against usrDefAños.
                                    Dim dsDefAño As DataSet = WebDs.MyReader("SELECT * from administracionOnline.dbo.usrDefAños where Dimension=" & dimensiones(nDim), True, "<DB_ACCESS_KEY>", "DEFAÑO", UserInfo.DataBase)
                                    'Obtenemos los metodos acum de la Bbdd
                                    If dsDefAño.Tables("DEFAÑO").Rows.Count = 1 Then
                                        ' The row supplies two separate texts: sql for the select
                                        ' expression and groupSql for GROUP BY. Exactly one
                                        ' matching row is required; with zero or several rows,
                                        ' this dimension adds nothing.
                                        Dim DefAño As String = dsDefAño.Tables("DEFAÑO").Rows(0).Item("sql")
                                        Dim DefAñoGroupBy As String = dsDefAño.Tables("DEFAÑO").Rows(0).Item("groupSql")
                                        ' The select uses the T-SQL form alias = expression with
                                        ' the quoted label as alias, for example 'Año
                                        ' Fiscal'=<sql>, and selectDim repeats the same text.
                                        SelectG = SelectG & dimensiones(nDim) & "=" & DefAño & ","
                                        selectDim = selectDim & dimensiones(nDim) & "=" & DefAño & ","
                                        GroupG = GroupG & DefAñoGroupBy & ","
                                        groupDim = groupDim & DefAñoGroupBy & ","
                                    End If
                                Else
                                    ' Any other label is treated as a column of the same name,
                                    ' with apostrophes removed and lower-cased, so 'Fuel' becomes
                                    ' fuel in all four main strings.
                                    SelectG = SelectG & LCase(Replace(dimensiones(nDim), "'", "")) & ","
                                    selectDim = selectDim & LCase(Replace(dimensiones(nDim), "'", "")) & ","
                                    GroupG = GroupG & LCase(Replace(dimensiones(nDim), "'", "")) & ","
                                    groupDim = groupDim & LCase(Replace(dimensiones(nDim), "'", "")) & ","
                                End If
                            End If
                        End If
                End Select

                ' The population strings are filled after the main Select Case for the same
                ' dimension, and only when is_CuboPoblacion() is True. Labels not listed below add
                ' nothing to SelectGPob or GroupGPob.
                If is_CuboPoblacion() Then
                    Select Case dimensiones(nDim)
                        Case "'G.Nivel 1'"
                            ' Selected as the constant 'Totales'. Being a constant, it needs no
                            ' GROUP BY entry, and the alias keeps the label's apostrophes inside
                            ' the brackets.
                            SelectGPob = SelectGPob + "'Totales' as [" & (dimensiones(nDim)) & "],"

                        ' Product-side dimensions, 'Agrp SubSegmentos' and 'Bastidor' are all
                        ' selected as 'Totales' in the same way, each under its own quoted-label
                        ' alias such as ['Mercado'].
                        Case "'Mercado'", "'Segmento'", "'SubSegmento'", "'" & UserInfo.Segm3 & "'", "'" & UserInfo.Segm4 & "'", "'Agrp SubSegmentos'", _
                            "'Marca'", "'Modelo'", "'Marca y Modelo'", "'Marca Modelo BT'", "'Mar / Mod / Ver'", "'Variante'", "'Versión'", "'Bastidor'"
                            SelectGPob = SelectGPob + "'Totales' as [" & (dimensiones(nDim)) & "],"

                        ' Network levels are added here as raw columns whatever agrTerritorio
                        ' holds, unlike the main strings above, and the Id columns come without
                        ' the STR formatting used in SelectG.
                        Case "'" & UserInfo.nivelesRed.Nivel1 & "'"
                            SelectGPob = SelectGPob & "anombre,"
                            GroupGPob = GroupGPob & "anombre,"
                        Case "'" & UserInfo.nivelesRed.Nivel1_Id & "'"
                            SelectGPob = SelectGPob & "idarma,"
                            GroupGPob = GroupGPob & "idarma,"
                        Case "'Región'"
                            SelectGPob = SelectGPob & "rnombre,"
                            GroupGPob = GroupGPob & "rnombre,"
                        Case "'" & UserInfo.nivelesRed.Nivel2 & "'"
                            SelectGPob = SelectGPob & "znombre,"
                            GroupGPob = GroupGPob & "znombre,"
                        Case "'" & UserInfo.nivelesRed.Nivel2_Id & "'"
                            SelectGPob = SelectGPob & "idzona,"
                            GroupGPob = GroupGPob & "idzona,"
                        Case "'" & UserInfo.nivelesRed.Nivel3 & "'"
                            SelectGPob = SelectGPob & "cnombre,"
                            GroupGPob = GroupGPob & "cnombre,"
                        Case "'" & UserInfo.nivelesRed.Nivel3_Id & "'"
                            SelectGPob = SelectGPob & "idconcesion,"
                            GroupGPob = GroupGPob & "idconcesion,"
                        Case "'" & UserInfo.nivelesRed.Nivel3_Cod & "'"
                            SelectGPob = SelectGPob & "codconcesion,"
                            GroupGPob = GroupGPob & "codconcesion,"
                        Case "'" & UserInfo.nivelesRed.Nivel4 & "'"
                            SelectGPob = SelectGPob & "pnombre,"
                            GroupGPob = GroupGPob & "pnombre,"
                        Case "'" & UserInfo.nivelesRed.Nivel4_Id & "'"
                            SelectGPob = SelectGPob & "idpv,"
                            GroupGPob = GroupGPob & "idpv,"
                        Case "'" & UserInfo.nivelesRed.Nivel4_Cod & "'"
                            SelectGPob = SelectGPob & "codpv,"
                            GroupGPob = GroupGPob & "codpv,"



                        Case "'Provincia'"
                            SelectGPob = SelectGPob & "nprov,"
                            GroupGPob = GroupGPob & "nprov,"
                        Case "'Municipio'"
                            SelectGPob = SelectGPob & "nmuni,"
                            GroupGPob = GroupGPob & "nmuni,"
                        Case "'Cp'"
                            ' The population postal code gets the same five-digit zero padding as
                            ' in SelectG, so 8001 appears as '08001' here too.
                            SelectGPob = SelectGPob & "RIGHT('00000'+CONVERT(VARCHAR(5),cpost),5) AS cpost,"
                            GroupGPob = GroupGPob & "RIGHT('00000'+CONVERT(VARCHAR(5),cpost),5)" & ","
                        ' 'Habitat' has no Case in the main Select. Unless is_GrupoMarcas or
                        ' is_AlgunaDefinicionAño claims it, it reaches Case Else there and is
                        ' added as the lower-cased column habitat.
                        Case "'Habitat'"
                            SelectGPob = SelectGPob & "habitat,"
                            GroupGPob = GroupGPob & "habitat,"
                    End Select
                End If
            End If
        Next

    End Function

End Module
