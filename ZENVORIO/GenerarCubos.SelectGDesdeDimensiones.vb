' Turns a list of user-chosen dimension labels into SQL fragments for a grouped query. It works
' through four module-level strings: SelectG and GroupG receive raw expressions for the inner
' query, while selectDim and groupDim receive the column names or aliases that the outer level
' selects and groups by. Band and grouping dimensions also add their generated expression to
' SelectG_Acum. Some labels read the agrProducto, agrTerritorio and UserInfo.LevelDataKey
' settings, so those must be set before the call. Bastidor also extends WhereG. If a band or
' grouping definition is empty, the user is warned and the build stops, returning False.
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data.Filtering
Imports DevExpress.DXperience.Demos
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraPrinting

Partial Public Module GenerarCubos


    ''' <summary>
    ''' Each label is matched with its single quotes included, so entries must arrive as text like
    ''' "'Marca'". Fragments are appended in array order, and every fragment ends in a comma, so
    ''' each string keeps a trailing comma after the loop.
    ''' </summary>
    Private Function ContruirSelectGFromDimensiones(ByVal dimensiones) As Boolean

        ' Defaults to success. Only an empty band or grouping lookup further down sets it to
        ' False.
        ContruirSelectGFromDimensiones = True
        ' Only selectDim and groupDim are cleared here. SelectG, GroupG, WhereG and SelectG_Acum
        ' are appended to as they are, so whatever the caller put there stays at the front.
        selectDim = ""
        groupDim = ""

        ' UBound gives the last index, so a one-element array runs the loop once with i = 0.
        For i = 0 To UBound(dimensiones)
            ' Empty entries are skipped, so blank slots in the array add nothing to any string.
            If dimensiones(i) <> "" Then
                Select Case dimensiones(i)


                    ' Licencia produces exactly the same bodytype column as the Body Type case
                    ' below.
                    Case "'Licencia'"
                        SelectG = SelectG & "bodytype,"
                        selectDim = selectDim & "bodytype,"
                        GroupG = GroupG & "bodytype,"
                        groupDim = groupDim & "bodytype,"


                    ' When agrProducto names this same column, ConstruirSelectG gets the label
                    ' without quotes ("'Mercado'" becomes "Mercado") and its result goes into both
                    ' select strings. It is called twice, once per string. GroupG and groupDim get
                    ' the plain column in both branches.
                    Case "'Mercado'"
                        If agrProducto = "mercado" Then
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                        Else
                            SelectG = SelectG & "mercado,"
                            selectDim = selectDim & "mercado,"
                        End If
                        GroupG = GroupG & "mercado,"
                        groupDim = groupDim & "mercado,"

                    ' Same pattern as Mercado: the seg column, switched by agrProducto = "seg".
                    Case "'Segmento'"
                        If agrProducto = "seg" Then
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                        Else
                            SelectG = SelectG & "seg,"
                            selectDim = selectDim & "seg,"

                        End If
                        GroupG = GroupG & "seg,"
                        groupDim = groupDim & "seg,"

                    ' Same pattern, with the subseg column and agrProducto = "subseg".
                    Case "'SubSegmento'"
                        If agrProducto = "subseg" Then
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                        Else
                            SelectG = SelectG & "subseg,"
                            selectDim = selectDim & "subseg,"

                        End If
                        GroupG = GroupG & "subseg,"
                        groupDim = groupDim & "subseg,"


                    ' Same pattern, with the marca column and agrProducto = "marca".
                    Case "'Marca'"
                        If agrProducto = "marca" Then
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                        Else
                            SelectG = SelectG & "marca,"
                            selectDim = selectDim & "marca,"
                        End If
                        GroupG = GroupG & "marca,"
                        groupDim = groupDim & "marca,"

                    ' Same pattern, with the modelo column and agrProducto = "modelo".
                    Case "'Modelo'"
                        If agrProducto = "modelo" Then
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                        Else
                            SelectG = SelectG & "modelo,"
                            selectDim = selectDim & "modelo,"
                        End If
                        GroupG = GroupG & "modelo,"
                        groupDim = groupDim & "modelo,"

                    ' Variante is built as one concatenated text column. Its parts depend on the
                    ' data level in UserInfo.LevelDataKey, and the Case Else format is the
                    ' longest.
                    Case "'Variante'"
                        Select Case UserInfo.LevelDataKey

                            Case "Modelo + Fuel + Motor"

                                ' SelectG gets the expression with the alias 'variante', but
                                ' GroupG repeats the whole expression without the alias. The inner
                                ' query cannot group by a select alias. The outer level can, and
                                ' it refers to [variante].
                                SelectG = SelectG & "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as 'variante',"
                                selectDim = selectDim & "[variante],"
                                ' T-SQL STR pads numbers to ten characters by default, so cc and
                                ' cv appear right-aligned with leading spaces inside the text.
                                GroupG = GroupG & "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.'),"
                                groupDim = groupDim & "[variante],"
                            Case "Modelo + Fuel"

                                ' A shorter form: marca, modelo and fuel joined by single spaces,
                                ' with no engine figures.
                                SelectG = SelectG & "(marca+' '+ modelo+' '+fuel) as 'variante',"
                                selectDim = selectDim & "[variante],"
                                GroupG = GroupG & "(marca+' '+ modelo+' '+fuel),"
                                groupDim = groupDim & "[variante],"
                            Case Else
                                ' The default level also puts bodytype between modelo and fuel,
                                ' compared with the first format.
                                SelectG = SelectG & "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as 'variante',"
                                selectDim = selectDim & "[variante],"
                                GroupG = GroupG & "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.'),"
                                groupDim = groupDim & "[variante],"
                        End Select

                    ' Same agrProducto pattern as Mercado, with the version column.
                    Case "'Versión'"
                        If agrProducto = "version" Then
                            SelectG = SelectG & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                            selectDim = selectDim & ConstruirSelectG(Replace(dimensiones(i), "'", ""))
                        Else
                            SelectG = SelectG & "version,"
                            selectDim = selectDim & "version,"
                        End If
                        GroupG = GroupG & "version,"
                        groupDim = groupDim & "version,"

                    ' Marca / Modelo and Marca y Modelo build the same text and GroupG expression.
                    ' They differ only in the alias, which the outer strings must quote with
                    ' brackets because it contains spaces.
                    Case "'Marca / Modelo'"
                        SelectG = SelectG & "(marca+' '+modelo) as 'marca / modelo',"
                        GroupG = GroupG & "(marca+' '+modelo),"
                        selectDim = selectDim & "[marca / modelo],"
                        groupDim = groupDim & "[marca / modelo],"
                    Case "'Marca y Modelo'"
                        SelectG = SelectG & "(marca+' '+modelo) as 'marca y modelo',"
                        GroupG = GroupG & "(marca+' '+modelo),"
                        selectDim = selectDim & "[marca y modelo],"
                        groupDim = groupDim & "[marca y modelo],"
                    ' Joins three columns. The bracketed alias in selectDim and groupDim must
                    ' match the quoted alias in SelectG character for character.
                    Case "'Mar / Mod / Ver'"
                        SelectG = SelectG & "(marca+' '+modelo+' '+version) as 'marca / modelo / version',"

                        GroupG = GroupG & "(marca+' '+modelo+' '+version),"
                        selectDim = selectDim & "[marca / modelo / version],"
                        groupDim = groupDim & "[marca / modelo / version],"

                    ' Serie and Model Year both map to modelyear. SelectG turns it into text with
                    ' STR under the same name, while GroupG groups by the numeric column.
                    Case "'Serie'", "'Model Year'"
                        SelectG = SelectG & "str(modelyear) as modelyear,"
                        GroupG = GroupG & "modelyear,"
                        selectDim = selectDim & "modelyear,"
                        groupDim = groupDim & "modelyear,"

                    ' Three labels share the single serieanio column, so choosing more than one
                    ' adds it more than once.
                    Case "'Año Inicial'", "'Año Serie'", "'Año Cese'"
                        SelectG = SelectG & "str(serieanio) as serieanio,"
                        GroupG = GroupG & "serieanio,"
                        selectDim = selectDim & "serieanio,"
                        groupDim = groupDim & "serieanio,"


                    ' Like the year case, three labels share seriemes, but this column is used as
                    ' is, without STR.
                    Case "'Mes Inicial'", "'Mes Serie'", "'Mes Cese'"
                        SelectG = SelectG & "seriemes,"
                        GroupG = GroupG & "seriemes,"
                        selectDim = selectDim & "seriemes,"
                        groupDim = groupDim & "seriemes,"

                    Case "'Body Type'"
                        SelectG = SelectG & "bodytype,"
                        GroupG = GroupG & "bodytype,"
                        selectDim = selectDim & "bodytype,"
                        groupDim = groupDim & "bodytype,"

                    ' Nº Ptas and Ciclos both map to nptas.
                    Case "'Nº Ptas'", "'Ciclos'"
                        SelectG = SelectG & "str(nptas) as nptas,"
                        ' Unlike the other STR columns, nptas is grouped by its STR expression
                        ' rather than by the raw column.
                        GroupG = GroupG & "str(nptas),"
                        selectDim = selectDim & "nptas,"
                        groupDim = groupDim & "nptas,"

                    Case "'Nº Cilindros'"
                        SelectG = SelectG & "str(numcil) as numcil,"
                        GroupG = GroupG & "numcil,"
                        selectDim = selectDim & "numcil,"
                        groupDim = groupDim & "numcil,"
                    Case "'Tracción'"
                        SelectG = SelectG & "traccion,"
                        GroupG = GroupG & "traccion,"
                        selectDim = selectDim & "traccion,"
                        groupDim = groupDim & "traccion,"

                    ' Bastidor adds a column and also narrows the rows, unlike every other label.
                    Case "'Bastidor'"
                        SelectG = SelectG & "bastidor,"
                        GroupG = GroupG & "bastidor,"
                        selectDim = selectDim & "bastidor,"
                        groupDim = groupDim & "bastidor,"
                        ' The filter starts with " and", so WhereG must already hold a WHERE
                        ' clause with at least one condition. GetMarcasBastidor must return a list
                        ' that can go inside in(...).
                        WhereG = WhereG & " and marca in (" & GetMarcasBastidor() & ") "

                    Case "'Región'"
                        SelectG = SelectG & "rnombre,"
                        GroupG = GroupG & "rnombre,"
                        selectDim = selectDim & "rnombre,"
                        groupDim = groupDim & "rnombre,"

                    ' Zona, Concesión and Puntos de Venta add nothing at all when agrTerritorio
                    ' already names their column.
                    Case "'Zona'"
                        If agrTerritorio <> "znombre" Then SelectG = SelectG & "znombre,"
                        If agrTerritorio <> "znombre" Then selectDim = selectDim & "znombre,"
                        If agrTerritorio <> "znombre" Then GroupG = GroupG & "znombre,"
                        If agrTerritorio <> "znombre" Then groupDim = groupDim & "znombre,"

                    Case "'Concesión'"
                        If agrTerritorio <> "cnombre" Then SelectG = SelectG & "cnombre,"
                        If agrTerritorio <> "cnombre" Then selectDim = selectDim & "cnombre,"
                        If agrTerritorio <> "cnombre" Then GroupG = GroupG & "cnombre,"
                        If agrTerritorio <> "cnombre" Then groupDim = groupDim & "cnombre,"

                    Case "'Puntos de Venta'"
                        If agrTerritorio <> "pnombre" Then SelectG = SelectG & "pnombre,"
                        If agrTerritorio <> "pnombre" Then selectDim = selectDim & "pnombre,"
                        If agrTerritorio <> "pnombre" Then GroupG = GroupG & "pnombre,"
                        If agrTerritorio <> "pnombre" Then groupDim = groupDim & "pnombre,"

                    Case "'Cod Concesión'"
                        SelectG = SelectG & "codconcesion,"
                        GroupG = GroupG & "codconcesion,"
                        selectDim = selectDim & "codconcesion,"
                        groupDim = groupDim & "codconcesion,"
                    Case "'Cod Punto de Venta'"
                        SelectG = SelectG & "codpv,"
                        GroupG = GroupG & "codpv,"
                        selectDim = selectDim & "codpv,"
                        groupDim = groupDim & "codpv,"

                    Case "'Provincia'"
                        SelectG = SelectG & "nprov,"
                        GroupG = GroupG & "nprov,"
                        selectDim = selectDim & "nprov,"
                        groupDim = groupDim & "nprov,"

                    ' Municipio is the only label whose plain column keeps the m. prefix in all
                    ' four strings, so the source must expose a table or alias named m.
                    Case "'Municipio'"
                        SelectG = SelectG & "m.nmuni,"
                        GroupG = GroupG & "m.nmuni,"
                        selectDim = selectDim & "m.nmuni,"
                        groupDim = groupDim & "m.nmuni,"

                    ' Cp converts m.cpost to text with STR under the alias cpost. Here selectDim
                    ' gets the full expression rather than just the alias, while groupDim uses the
                    ' raw m.cpost.
                    Case "'Cp'"
                        SelectG = SelectG & "str(m.cpost) as cpost,"
                        GroupG = GroupG & "m.cpost,"
                        selectDim = selectDim & "str(m.cpost) as cpost,"
                        groupDim = groupDim & "m.cpost,"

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

                    ' Tipo Matricula, Servicio and the year fields all follow the same rule: text
                    ' through STR in SelectG, the raw column in GroupG, and the bare name in the
                    ' outer strings.
                    Case "'Tipo Matricula'"
                        SelectG = SelectG & "str(clsmat) as clsmat,"
                        GroupG = GroupG & "clsmat,"
                        selectDim = selectDim & "clsmat,"
                        groupDim = groupDim & "clsmat,"

                    ' Actividad and Catalogado both map to the same pfpj column.
                    Case "'Actividad'", "'Catalogado'"
                        SelectG = SelectG & "pfpj,"
                        GroupG = GroupG & "pfpj,"
                        selectDim = selectDim & "pfpj,"
                        groupDim = groupDim & "pfpj,"

                    Case "'Servicio'"
                        SelectG = SelectG & "str(servicio) as servicio,"
                        GroupG = GroupG & "servicio,"
                        selectDim = selectDim & "servicio,"
                        groupDim = groupDim & "servicio,"


                    ' Band dimensions get their SQL expression from frmTramos.FillSqlTramos, keyed
                    ' by a band type name. An empty result means no bands are defined.
                    Case "'Cilindrada'"

                        Dim cc = frmTramos.FillSqlTramos("CC")

                        ' An empty band definition shows a warning, sets the result to False and
                        ' leaves at once. Labels later in the array are then not processed, and
                        ' the strings keep what earlier labels added.
                        If cc = "" Then
                            MsgBox("No hay tramos de cilindrada", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        ' The band expression goes into the inner select and is also collected in
                        ' SelectG_Acum. The inner query still groups by the raw cc column, so each
                        ' distinct cc value falls into one band.
                        SelectG += cc & ","
                        GroupG &= "cc,"
                        ' The outer level selects and groups by the band alias trCCAg, so the band
                        ' expression must produce a column with that name.
                        selectDim &= "trCCAg,"
                        groupDim &= "trCCAg,"
                        SelectG_Acum = SelectG_Acum & cc & ","

                    ' Same band pattern as Cilindrada: band type "CV", raw column cv, outer alias
                    ' trCVAg.
                    Case "'Potencia'"

                        Dim cv = frmTramos.FillSqlTramos("CV")

                        If cv = "" Then
                            MsgBox("No hay tramos de potencia", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If


                        SelectG += cv & ","
                        GroupG &= "cv,"
                        selectDim &= "trCVAg,"
                        groupDim &= "trCVAg,"
                        SelectG_Acum = SelectG_Acum & cv & ","

                    ' Same band pattern: band type "PESO", raw column peso, outer alias trPesoAg.
                    Case "'Tara'"

                        Dim peso = frmTramos.FillSqlTramos("PESO")

                        If peso = "" Then
                            MsgBox("No hay tramos de peso", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & peso & ","
                        GroupG = GroupG & "peso,"
                        selectDim = selectDim & "trPesoAg,"
                        groupDim = groupDim & "trPesoAg,"
                        SelectG_Acum = SelectG_Acum & peso & ","
                    ' Same band pattern: band type "PRECIO", raw column precio, outer alias
                    ' trPrecioAg.
                    Case "'Precio'"

                        Dim precio = frmTramos.FillSqlTramos("PRECIO")

                        If precio = "" Then
                            MsgBox("No hay tramos de precio", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & precio & ","
                        GroupG = GroupG & "precio,"
                        selectDim = selectDim & "trPrecioAg,"
                        groupDim = groupDim & "trPrecioAg,"
                        SelectG_Acum = SelectG_Acum & precio & ","


                    ' Both labels use the "PROMOCIÓN" bands, group by promocion and are exposed as
                    ' trPrecioDescAg.
                    Case "'Promoción'", "'Precio descuento'"

                        Dim promocion = frmTramos.FillSqlTramos("PROMOCIÓN")

                        If promocion = "" Then
                            MsgBox("No hay tramos de promoción", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & promocion & ","
                        GroupG = GroupG & "promocion,"
                        selectDim = selectDim & "trPrecioDescAg,"
                        groupDim = groupDim & "trPrecioDescAg,"
                        SelectG_Acum = SelectG_Acum & promocion & ","
                    ' Edad Usado adds two columns: a year label worked out from the age in months,
                    ' and the raw age.
                    Case "'Edad Usado'"

                        ' Ages over 144 months (12 years) get the fixed label. Otherwise
                        ' edad_usado months are taken off fecha and the year is kept as trimmed
                        ' text. For example, 30 months back from June of year Y lands in December
                        ' of Y-3, so AnioVO is "Y-3" as text.
                        SelectG &= "AnioVO=case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,edad_usado as EdadVO,"
                        ' GroupG repeats the whole CASE expression, because the inner query cannot
                        ' group by the AnioVO alias.
                        GroupG &= "case when edad_usado>144 then '12 años o más' else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,edad_usado,"
                        selectDim &= "AnioVO,edad_usado,"
                        groupDim &= "AnioVO,edad_usado,"

                    ' Edad VN is used as a plain column in all four strings.
                    Case "'Edad VN'"

                        SelectG = SelectG & "edad_vn,"
                        GroupG = GroupG & "edad_vn,"
                        selectDim = selectDim & "edad_vn,"
                        groupDim = groupDim & "edad_vn,"

                    ' Age bands follow the band pattern. The bands are applied to edad_usado and
                    ' exposed as trUsadoAg.
                    Case "'Tr. Edad Usado'"

                        Dim edadusado = frmTramos.FillSqlTramos("EDAD USADO")

                        If edadusado = "" Then
                            MsgBox("No hay tramos de edad usado", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & edadusado & ","
                        GroupG = GroupG & "edad_usado,"
                        SelectG_Acum = SelectG_Acum & edadusado & ","
                        selectDim = selectDim & "trUsadoAg,"
                        groupDim = groupDim & "trUsadoAg,"
                    ' Same as the used-age bands, but over edad_vn with the outer alias trVNAg.
                    Case "'Tr. Edad VN'"

                        Dim edadvn = frmTramos.FillSqlTramos("EDAD VN")

                        If edadvn = "" Then
                            MsgBox("No hay tramos de edad VN", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & edadvn & ","
                        GroupG = GroupG & "edad_vn,"
                        SelectG_Acum = SelectG_Acum & edadvn & ","
                        selectDim = selectDim & "trVNAg,"
                        groupDim = groupDim & "trVNAg,"
                    ' Grouping dimensions come from frmAgrupados.FillSqlAgrupados. They follow the
                    ' band flow: an empty result aborts, and otherwise the inner query groups by
                    ' the raw column while the outer level uses the tr...Ag alias.
                    Case "'Agrupados Canales'"

                        Dim agrupados = frmAgrupados.FillSqlAgrupados("CANALES")

                        If agrupados = "" Then
                            MsgBox("No hay agrupados de canales", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & agrupados & ","
                        GroupG = GroupG & "canales,"
                        selectDim = selectDim & "trCanalesAg,"
                        groupDim = groupDim & "trCanalesAg,"
                        SelectG_Acum = SelectG_Acum & agrupados & ","
                    ' Subsegment groupings: raw column subseg, outer alias trSubsegAg.
                    Case "'Agrp SubSegmentos'"
                        Dim agrupados = frmAgrupados.FillSqlAgrupados("SUBSEGMENTOS")

                        If agrupados = "" Then
                            MsgBox("No hay agrupados de subsegmentos", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & agrupados & ","
                        GroupG = GroupG & "subseg,"
                        selectDim = selectDim & "trSubsegAg,"
                        groupDim = groupDim & "trSubsegAg,"
                        SelectG_Acum = SelectG_Acum & agrupados & ","

                    ' Subchannel groupings: raw column written as SUBCANAL, outer alias
                    ' trSubCanalesAg.
                    Case "'Agrp Subcanales'"

                        Dim agrupados = frmAgrupados.FillSqlAgrupados("SUBCANALES")

                        If agrupados = "" Then
                            MsgBox("No hay agrupados de Subcanales", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & agrupados & ","
                        GroupG = GroupG & "SUBCANAL,"
                        selectDim = selectDim & "trSubCanalesAg,"
                        groupDim = groupDim & "trSubCanalesAg,"
                        SelectG_Acum = SelectG_Acum & agrupados & ","

                    ' Emission bands come from frmTramos under "EMISIONES" and follow the same
                    ' band flow.
                    Case "'Emisiones'"

                        Dim emisiones = frmTramos.FillSqlTramos("EMISIONES")

                        If emisiones = "" Then
                            MsgBox("No hay tramos de emisiones", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & emisiones & ","
                        GroupG = GroupG & "emisiones,"
                        selectDim = selectDim & "trEmisionesAg,"
                        groupDim = groupDim & "trEmisionesAg,"
                        SelectG_Acum = SelectG_Acum & emisiones & ","
                    ' Body type groupings: raw column written as bodyType, outer alias
                    ' trBodyTypeAg.
                    Case "'Agrupados Body Type'"

                        Dim agrupadosbt = frmAgrupados.FillSqlAgrupados("BODYTYPE")

                        If agrupadosbt = "" Then
                            MsgBox("No hay agrupados de body type", MsgBoxStyle.Exclamation, "Simmix")
                            ContruirSelectGFromDimensiones = False
                            Exit Function
                        End If

                        SelectG = SelectG & agrupadosbt & ","
                        GroupG = GroupG & "bodyType,"
                        selectDim = selectDim & "trBodyTypeAg,"
                        groupDim = groupDim & "trBodyTypeAg,"
                        SelectG_Acum = SelectG_Acum & agrupadosbt & ","

                    ' Time labels are matched here only so they add nothing to these strings and
                    ' do not reach Case Else, where they would be taken as column names.
                    Case "'Acumulado'", "'Año + Mes'", "'Acumulado'", "'Año'", "'Mes'", "'Año / Mes'", "'Trimestre + Mes'", "'Mes + Semana'", "'Semana + Dia'", "'Mes + Semana'", "'Semana + Dia'", "'Dia'"

                    ' Any other label is either a brand group, checked with is_GrupoMarcas, or a
                    ' column named after the label itself.
                    Case Else

                        ' PARTICULARIDAD: SE PERMITIRÁ TAMBIEN QUE SE PONGAN LOS TRAMOS EN VEZ DE - NOMBRE DE LA MARCA
                        If is_GrupoMarcas(dimensiones(i)) Then
                            ' The brand group expression comes from frmAgrupadosMarcas and is
                            ' generated twice, once for SelectG and once for selectDim.
                            SelectG = SelectG & frmAgrupadosMarcas.GenerarSelectGrupoMarcas(dimensiones(i)) & ","
                            selectDim = selectDim & frmAgrupadosMarcas.GenerarSelectGrupoMarcas(dimensiones(i)) & ","
                            ' marca is added to the grouping only when is_Marca() is false.
                            If Not is_Marca() Then
                                GroupG = GroupG & "marca,"
                                groupDim = groupDim & "marca,"
                            End If
                        Else
                            ' The fallback removes the quotes and lowercases the label to use it
                            ' as a column name. For example, "'Fuel'" becomes "fuel," in all four
                            ' strings, so the label must match an existing column name.
                            SelectG = SelectG & LCase(Replace(dimensiones(i), "'", "")) & ","
                            selectDim = selectDim & LCase(Replace(dimensiones(i), "'", "")) & ","
                            GroupG = GroupG & LCase(Replace(dimensiones(i), "'", "")) & ","
                            groupDim = groupDim & LCase(Replace(dimensiones(i), "'", "")) & ","
                        End If

                End Select
            End If
        Next

    End Function


End Module
