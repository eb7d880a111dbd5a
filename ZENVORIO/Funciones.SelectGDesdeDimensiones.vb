' Turns a list of user-chosen dimension labels into SQL fragments for a grouped query.
' ContruirSelectGFromDimensiones reads the labels in order. For each one it appends a select
' expression to SelectG and a grouping expression to GroupG, and adds the matching output column
' names to selectDim and groupDim. Range and grouping dimensions also feed SelectG_Acum, and
' 'Bastidor' extends WhereG. All of these strings are module-level state shared with the rest of
' Funciones, so the caller prepares SelectG, GroupG, WhereG and SelectG_Acum before the call and
' reads the results afterwards. A False result means a range or grouping definition was empty and
' the strings are incomplete.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports Simmix.ModuloMenu
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports System.Security.Cryptography
Imports Simmix
Imports OfficeOpenXml
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress
Imports Simmix.HelperExcel
Imports AdministracionOnLine
Imports DevExpress.XtraEditors.Repository
Partial Module Funciones

    ''' <summary>
    ''' Walks dimensiones from index 0 to UBound and returns True unless a range or grouping
    ''' definition comes back empty. selectDim and groupDim are cleared first, but SelectG, GroupG,
    ''' WhereG and SelectG_Acum are only appended to, so their earlier contents stay in front. Every
    ''' fragment ends with a comma, which the caller must trim or follow. An empty array (UBound -1)
    ''' runs no iteration and returns True with selectDim and groupDim empty.
    ''' </summary>
    Private Function ContruirSelectGFromDimensiones(ByVal dimensiones As Array) As Boolean
        ' Starts True and is set False only by the range and grouping cases, just before Exit For,
        ' so it records whether the loop ran to the end.
        Dim bAllTramosOk As Boolean = True
        Dim i As Integer

        ' Cleared here because these two strings describe only the current dimension list; without
        ' the reset, a second call would repeat the previous columns.
        selectDim = ""
        groupDim = ""

        ' Labels are processed in array order, so the column order in all four strings follows
        ' dimensiones. A repeated label, or two labels mapped to one column (such as 'Licencia'
        ' and 'Body Type'), appends that column twice.
        For i = 0 To UBound(dimensiones)
            ' Empty entries are skipped without adding anything to any string.
            If Not String.IsNullOrEmpty(dimensiones(i).ToString) Then
                Dim dimension As String = dimensiones(i).ToString
                ' Labels arrive wrapped in single quotes, and each Case matches the quoted text;
                ' an unquoted or differently spelled label falls through to Case Else.
                Select Case dimension
                    ' 'Licencia' produces the same bodytype column in all four strings as 'Body
                    ' Type' does further down.
                    Case "'Licencia'"
                        SelectG = SelectG & "bodytype,"

                        selectDim = selectDim & "bodytype,"

                        GroupG = GroupG & "bodytype,"

                        groupDim = groupDim & "bodytype,"
                    Case "'Mercado'"
                        ' When agrProducto names this same level, the select side uses whatever
                        ' GenerarCubos.ConstruirSelectG returns for the unquoted label
                        ' ("Mercado"), appended as returned with no comma added here, while GroupG
                        ' and groupDim still get the plain column. Otherwise the plain column goes
                        ' everywhere. Segmento, SubSegmento, Marca, Modelo and Versión repeat this
                        ' pattern with their own level names.
                        If agrProducto <> "mercado" Then
                            SelectG = SelectG & "mercado,"
                            selectDim = selectDim & "mercado,"
                        Else
                            SelectG = SelectG & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                            selectDim = selectDim & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                        End If

                        GroupG = GroupG & "mercado,"

                        groupDim = groupDim & "mercado,"
                    Case "'Segmento'"
                        If agrProducto <> "seg" Then
                            SelectG = SelectG & "seg,"
                            selectDim = selectDim & "seg,"
                        Else
                            SelectG = SelectG & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                            selectDim = selectDim & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                        End If

                        GroupG = GroupG & "seg,"

                        groupDim = groupDim & "seg,"

                    Case "'SubSegmento'"
                        If agrProducto <> "subseg" Then
                            SelectG = SelectG & "subseg,"
                            selectDim = selectDim & "subseg,"
                        Else
                            SelectG = SelectG & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                            selectDim = selectDim & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                        End If

                        GroupG = GroupG & "subseg,"

                        groupDim = groupDim & "subseg,"
                    Case "'Marca'"
                        If agrProducto <> "marca" Then
                            SelectG = SelectG & "marca,"
                            selectDim = selectDim & "marca,"
                        Else
                            SelectG = SelectG & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                            selectDim = selectDim & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                        End If

                        GroupG = GroupG & "marca,"

                        groupDim = groupDim & "marca,"
                    Case "'Modelo'"
                        If agrProducto <> "modelo" Then
                            SelectG = SelectG & "modelo,"
                            selectDim = selectDim & "modelo,"
                        Else
                            SelectG = SelectG & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                            selectDim = selectDim & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                        End If

                        GroupG = GroupG & "modelo,"

                        groupDim = groupDim & "modelo,"

                    Case "'Variante'"
                        ' The variant label is a concatenation whose parts depend on
                        ' UserInfo.LevelDataKey: "Modelo + Fuel + Motor" adds fuel, cc and cv;
                        ' "Modelo + Fuel" stops at fuel; any other value also inserts bodytype.
                        ' GroupG repeats the whole expression because SQL Server cannot group by a
                        ' select alias, while selectDim and groupDim use the alias [variante].
                        Select Case UserInfo.LevelDataKey
                            Case "Modelo + Fuel + Motor"
                                ' SQL Server STR right-justifies to ten characters by default, so
                                ' cc and cv appear with leading spaces; for example, a cc of 1598
                                ' becomes six spaces then 1598 before ' cc. '.
                                SelectG = SelectG & "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as " & "'variante',"

                                selectDim = selectDim & "[variante],"

                                GroupG = GroupG & "(marca+' '+modelo+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.'),"

                                groupDim = groupDim & "[variante],"
                            Case "Modelo + Fuel"
                                SelectG = SelectG & "(marca+' '+ modelo+' '+fuel) as " & "'variante',"

                                selectDim = selectDim & "[variante],"

                                GroupG = GroupG & "(marca+' '+ modelo+' '+fuel),"

                                groupDim = groupDim & "[variante],"
                            Case Else
                                SelectG = SelectG & "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.') as " & "'variante',"

                                selectDim = selectDim & "[variante],"

                                GroupG = GroupG & "(marca+' '+modelo+' '+bodytype+' '+fuel+' '+str(cc)+' cc. '+str(cv)+' cv.'),"

                                groupDim = groupDim & "[variante],"
                        End Select

                    Case "'Versión'"
                        If agrProducto <> "version" Then
                            SelectG = SelectG & "version,"
                            selectDim = selectDim & "version,"
                        Else
                            SelectG = SelectG & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                            selectDim = selectDim & GenerarCubos.ConstruirSelectG(Replace(dimensiones(i).ToString, "'", ""))
                        End If

                        GroupG = GroupG & "version,"

                        groupDim = groupDim & "version,"
                    ' 'Marca / Modelo' and 'Marca y Modelo' build the same marca+' '+modelo
                    ' expression and differ only in the alias, which selectDim and groupDim wrap
                    ' in brackets because it contains spaces.
                    Case "'Marca / Modelo'"
                        SelectG = SelectG & "(marca+' '+modelo) as " & "'marca / modelo',"

                        GroupG = GroupG & "(marca+' '+modelo),"

                        selectDim = selectDim & "[marca / modelo],"

                        groupDim = groupDim & "[marca / modelo],"
                    Case "'Marca y Modelo'"
                        SelectG = SelectG & "(marca+' '+modelo) as " & "'marca y modelo',"

                        GroupG = GroupG & "(marca+' '+modelo),"

                        selectDim = selectDim & "[marca y modelo],"
                        groupDim = groupDim & "[marca y modelo],"

                    ' The alias here is 'marca / modelo / version', not the abbreviated label, so
                    ' anything reading selectDim must use the longer name.
                    Case "'Mar / Mod / Ver'"
                        SelectG = SelectG & "(marca+' '+modelo+' '+version) as " & "'marca / modelo / version',"

                        GroupG = GroupG & "(marca+' '+modelo+' '+version),"

                        selectDim = selectDim & "[marca / modelo / version],"

                        groupDim = groupDim & "[marca / modelo / version],"

                    ' Two labels share modelyear; the select converts it with str while the
                    ' grouping uses the raw column.
                    Case "'Serie'", "'Model Year'"
                        SelectG = SelectG & "str(modelyear) as modelyear,"

                        GroupG = GroupG & "modelyear,"

                        selectDim = selectDim & "modelyear,"
                        groupDim = groupDim & "modelyear,"

                    ' Three labels all map to serieanio, just as the three month labels below all
                    ' map to seriemes, so picking more than one of them duplicates the column.
                    Case "'Año Inicial'", "'Año Serie'", "'Año Cese'"
                        SelectG = SelectG & "str(serieanio) as serieanio,"

                        GroupG = GroupG & "serieanio,"

                        selectDim = selectDim & "serieanio,"
                        groupDim = groupDim & "serieanio,"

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
                    ' Two labels share nptas; unlike most neighbouring cases, GroupG repeats the
                    ' str(nptas) expression rather than the raw column.
                    Case "'Nº Ptas'", "'Ciclos'"
                        SelectG = SelectG & "str(nptas) as nptas,"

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
                    Case "'Bastidor'"
                        SelectG = SelectG & "bastidor,"

                        GroupG = GroupG & "bastidor,"

                        selectDim = selectDim & "bastidor,"

                        groupDim = groupDim & "bastidor,"

                        ' Choosing 'Bastidor' also narrows the filter: WhereG gains a marca IN
                        ' list built from GetMarcasBastidor. Because the fragment starts with "
                        ' and", WhereG must already hold a condition for it to follow.
                        WhereG = WhereG & " and marca in (" & GetMarcasBastidor() & ") "
                    Case "'Región'"
                        SelectG = SelectG & "rnombre,"

                        GroupG = GroupG & "rnombre,"

                        selectDim = selectDim & "rnombre,"

                        groupDim = groupDim & "rnombre,"
                    Case "'Zona'"
                        ' When agrTerritorio is already znombre, this label adds nothing at all,
                        ' to neither select nor grouping; each of the four appends tests the same
                        ' condition on its own. Concesión (cnombre) and Puntos de Venta (pnombre)
                        ' below work the same way.
                        If agrTerritorio <> "znombre" Then
                            SelectG = SelectG & "znombre,"
                        End If
                        If agrTerritorio <> "znombre" Then
                            selectDim = selectDim & "znombre,"
                        End If
                        If agrTerritorio <> "znombre" Then
                            GroupG = GroupG & "znombre,"

                        End If
                        If agrTerritorio <> "znombre" Then
                            groupDim = groupDim & "znombre,"
                        End If
                    Case "'Concesión'"
                        If agrTerritorio <> "cnombre" Then
                            SelectG = SelectG & "cnombre,"
                        End If
                        If agrTerritorio <> "cnombre" Then
                            selectDim = selectDim & "cnombre,"
                        End If
                        If agrTerritorio <> "cnombre" Then
                            GroupG = GroupG & "cnombre,"
                        End If

                        If agrTerritorio <> "cnombre" Then
                            groupDim = groupDim & "cnombre,"
                        End If
                    Case "'Puntos de Venta'"
                        If agrTerritorio <> "pnombre" Then
                            SelectG = SelectG & "pnombre,"
                        End If
                        If agrTerritorio <> "pnombre" Then
                            selectDim = selectDim & "pnombre,"
                        End If
                        If agrTerritorio <> "pnombre" Then
                            GroupG = GroupG & "pnombre,"
                        End If
                        If agrTerritorio <> "pnombre" Then
                            groupDim = groupDim & "pnombre,"
                        End If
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
                    Case "'Municipio'"
                        ' The m. prefix means these strings only work in a query where some source
                        ' carries the alias m; Cp below relies on the same alias.
                        SelectG = SelectG & "m.nmuni,"

                        GroupG = GroupG & "m.nmuni,"

                        selectDim = selectDim & "m.nmuni,"
                        groupDim = groupDim & "m.nmuni,"

                    Case "'Cp'"
                        SelectG = SelectG & "str(m.cpost) as cpost,"

                        GroupG = GroupG & "m.cpost,"

                        ' selectDim receives the full str(m.cpost) as cpost expression here rather
                        ' than just the name, unlike most other cases.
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
                    Case "'Tipo Matricula'"
                        SelectG = SelectG & "str(clsmat) as clsmat,"

                        GroupG = GroupG & "clsmat,"

                        selectDim = selectDim & "clsmat,"

                        groupDim = groupDim & "clsmat,"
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

                    ' For a range dimension, frmTramos.FillSqlTramos("CC") returns the select
                    ' fragment for the user-defined ranges. An empty result shows a warning, sets
                    ' the flag False and leaves the loop at once, so later labels are never
                    ' processed and the strings stay partly built. Otherwise the fragment goes to
                    ' SelectG and SelectG_Acum, GroupG groups by the raw cc, and the Dim strings
                    ' use trCCAg. Potencia, Tara, Precio, Promoción, Emisiones and both age ranges
                    ' repeat these steps with their own key and name.
                    Case "'Cilindrada'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("CC")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de cilindrada", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "cc,"

                        selectDim = selectDim & "trCCAg,"
                        groupDim = groupDim & "trCCAg,"

                        ' SelectG_Acum collects only range and grouping fragments, never the plain
                        ' columns, so it holds a second select list limited to these cases.
                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Potencia'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("CV")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de potencia", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "cv,"

                        selectDim = selectDim & "trCVAg,"
                        groupDim = groupDim & "trCVAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Tara'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("PESO")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de peso", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "peso,"

                        selectDim = selectDim & "trPesoAg,"
                        groupDim = groupDim & "trPesoAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Precio'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("PRECIO")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de precio", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If
                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "precio,"

                        selectDim = selectDim & "trPrecioAg,"
                        groupDim = groupDim & "trPrecioAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    ' Both labels use the PROMOCIÓN ranges and the trPrecioDescAg name.
                    Case "'Promoción'", "'Precio descuento'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("PROMOCIÓN")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de promoción", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If
                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "promocion,"

                        selectDim = selectDim & "trPrecioDescAg,"
                        groupDim = groupDim & "trPrecioDescAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    ' AnioVO is the year reached by going edad_usado months back from fecha,
                    ' trimmed of STR padding. Above 144 months, the text '12 años o más' replaces
                    ' it: 30 months back from a fecha in June of year Y lands in December of Y-3
                    ' and gives that year as text, while 150 gives the fixed text. The raw
                    ' edad_usado is also selected, as EdadVO, and grouped.
                    Case "'Edad Usado'"
                        SelectG = SelectG & "AnioVO=case when edad_usado>144 then '12 años o más' " _
                            & "else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,edad_usado as EdadVO,"

                        GroupG = GroupG & "case when edad_usado>144 then '12 años o más' " _
                            & "else ltrim(rtrim(str(YEAR(dateadd(MONTH,-(edad_usado),fecha))))) end,edad_usado,"

                        ' The Dim strings name the age column edad_usado, not the EdadVO alias
                        ' used in SelectG.
                        selectDim = selectDim & "AnioVO,edad_usado,"
                        groupDim = groupDim & "AnioVO,edad_usado,"

                    Case "'Edad VN'"
                        SelectG = SelectG & "edad_vn,"

                        GroupG = GroupG & "edad_vn,"

                        selectDim = selectDim & "edad_vn,"
                        groupDim = groupDim & "edad_vn,"
                    Case "'Tr. Edad Usado'"
                        '11-08-08
                        'COGEMOS LOS RANGOS DEFINIDOS POR EL USUARIO CON LA CONSULTA PREDEFINIDA DE PP.GG
                        Dim sql_Tramos As String

                        ' Unlike 'Edad Usado', this range case selects the user's ranges instead
                        ' of a computed year, groups by raw edad_usado and is named trUsadoAg.
                        sql_Tramos = frmTramos.FillSqlTramos("EDAD USADO")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de edad usado", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","
                        GroupG = GroupG & "edad_usado,"
                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","

                        selectDim = selectDim & "trUsadoAg,"
                        groupDim = groupDim & "trUsadoAg,"

                    Case "'Tr. Edad VN'"
                        '11-08-08
                        'COGEMOS LOS RANGOS DEFINIDOS POR EL USUARIO CON LA CONSULTA PREDEFINIDA DE PP.GG
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("EDAD VN")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de edad VN", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","
                        GroupG = GroupG & "edad_vn,"
                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","

                        selectDim = selectDim & "trVNAg,"
                        groupDim = groupDim & "trVNAg,"

                    ' Grouping dimensions call frmAgrupados.FillSqlAgrupados and handle an empty
                    ' result exactly like the ranges. GroupG uses the source column (canales) and
                    ' the Dim strings use the group name (trCanalesAg); subsegment and subchannel
                    ' groups follow the same steps.
                    Case "'Agrupados Canales'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmAgrupados.FillSqlAgrupados("CANALES")

                        If sql_Tramos = "" Then
                            MsgBox("No hay agrupados de canales", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "canales,"

                        selectDim = selectDim & "trCanalesAg,"
                        groupDim = groupDim & "trCanalesAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Agrp SubSegmentos'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmAgrupados.FillSqlAgrupados("SUBSEGMENTOS")

                        If sql_Tramos = "" Then
                            MsgBox("No hay agrupados de subsegmentos", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "subseg,"

                        selectDim = selectDim & "trSubsegAg,"
                        groupDim = groupDim & "trSubsegAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Agrp Subcanales'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmAgrupados.FillSqlAgrupados("SUBCANALES")

                        If sql_Tramos = "" Then
                            MsgBox("No hay agrupados de Subcanales", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "SUBCANAL,"

                        selectDim = selectDim & "trSubCanalesAg,"
                        groupDim = groupDim & "trSubCanalesAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Emisiones'"
                        Dim sql_Tramos As String

                        sql_Tramos = frmTramos.FillSqlTramos("EMISIONES")

                        If sql_Tramos = "" Then
                            MsgBox("No hay tramos de emisiones", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_Tramos & ","

                        GroupG = GroupG & "emisiones,"

                        selectDim = selectDim & "trEmisionesAg,"
                        groupDim = groupDim & "trEmisionesAg,"

                        SelectG_Acum = SelectG_Acum & sql_Tramos & ","
                    Case "'Agrupados Body Type'"
                        Dim sql_agrupadosBT As String

                        ' Body type groups use the same steps, with bodyType as the grouping
                        ' column and trBodyTypeAg as the name.
                        sql_agrupadosBT = frmAgrupados.FillSqlAgrupados("BODYTYPE")

                        If sql_agrupadosBT = "" Then
                            MsgBox("No hay agrupados de body type", MsgBoxStyle.Exclamation, "Simmix")
                            bAllTramosOk = False
                            Exit For
                        End If

                        SelectG = SelectG & sql_agrupadosBT & ","

                        GroupG = GroupG & "bodyType,"

                        selectDim = selectDim & "trBodyTypeAg,"
                        groupDim = groupDim & "trBodyTypeAg,"

                        SelectG_Acum = SelectG_Acum & sql_agrupadosBT & ","


                    ' Time labels add nothing here. Listing them keeps them out of Case Else,
                    ' which would otherwise append them as lower-case columns such as acumulado.
                    Case "'Acumulado'"
                    Case "'Año + Mes'"
                    Case "'Año'"
                    Case "'Mes'"
                    Case "'Año / Mes'"
                    Case "'Trimestre + Mes'"
                    Case "'Mes + Semana'"
                    Case "'Semana + Dia'"
                    Case "'Dia'"
                    Case Else
                        ' Any remaining label is either a brand group recognised by is_GrupoMarcas
                        ' or is used directly as a column name.
                        If is_GrupoMarcas(dimensiones(i).ToString) Then
                            ' The expression from GenerarSelectGrupoMarcas goes into both SelectG
                            ' and selectDim, with a comma added here; the function is called once
                            ' for each string.
                            SelectG = SelectG & frmAgrupadosMarcas.GenerarSelectGrupoMarcas(dimensiones(i).ToString) & ","
                            selectDim = selectDim & frmAgrupadosMarcas.GenerarSelectGrupoMarcas(dimensiones(i).ToString) & ","

                            ' marca joins the grouping only when is_Marca() returns False; since
                            ' it takes no argument, the current label plays no part in that
                            ' decision.
                            If Not is_Marca() Then
                                GroupG = GroupG & "marca,"

                                groupDim = groupDim & "marca,"
                            End If
                        Else
                            ' The label with its quotes removed and lower-cased becomes the column
                            ' name in all four strings; for example, "'Fuel'" appends fuel, to
                            ' each.
                            SelectG = SelectG & LCase(Replace(dimensiones(i).ToString, "'", "")) & ","

                            selectDim = selectDim & LCase(Replace(dimensiones(i).ToString, "'", "")) & ","

                            GroupG = GroupG & LCase(Replace(dimensiones(i).ToString, "'", "")) & ","

                            groupDim = groupDim & LCase(Replace(dimensiones(i).ToString, "'", "")) & ","
                        End If
                End Select
            End If
        Next

        ' True when every label was handled. False after an empty range or grouping definition, in
        ' which case the strings hold only the labels before the one that failed.
        Return bAllTramosOk
    End Function

End Module
