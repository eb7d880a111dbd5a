' Builds the SQL pieces for a brand effectiveness query, which splits a measure into the chosen
' brand's part (marca) and the rest (resto) across the selected dimensions. ConstruirEfectividad
' clears the shared SelectG, WhereG and GroupG strings, has ContruirSelectGFromDimensiones fill
' them, and derives an outer select and group-by from them. Banded and grouped dimensions have
' their SQL expressions swapped for alias columns. The outer select ends by opening a subquery
' that GroupEfectividad closes with ") a ", and SelectG and GroupG are left rewritten for the
' inner query.
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Data.Linq.Helpers
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraBars

Imports Microsoft.VisualBasic.Devices
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraExport
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraDataLayout.Customization

Imports DevExpress.XtraCharts.Printing


Imports DevExpress.XtraCharts.Localization


Imports System.Collections.Generic

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports DevExpress.XtraGrid.Columns
Imports NorraNix.VariablesGlobales

Partial Module Funciones
    ''' <summary>
    ''' Returns False if the dimension build fails or a needed band or group definition is empty; in
    ''' the second case a message is shown first. On False the ByRef outputs and the shared strings
    ''' may be left half built.
    ''' </summary>
    Private Function ConstruirEfectividad(ByVal MatrizDim As Object, ByVal MarcaEfectividad As String, ByRef SelectEfectividad As String, ByRef GroupEfectividad As String) As Boolean

        ' GroupG starts as "group by " so the later "by x" replacements have a keyword to match.
        ' All shared strings are cleared so nothing from an earlier query carries over.
        SelectEfectividad = "" : GroupEfectividad = "" : SelectG = "" : WhereG = "" : GroupG = "group by "
        If ContruirSelectGFromDimensiones(MatrizDim, True, True) = False Then
            Return False
        Else
            SelectEfectividad = SelectG
        End If

        Dim sSelect As String = ""
        Dim cCanal As String
        Dim cTramos As String

        ' Doubling single quotes keeps a name such as O'X inside the SQL literal. The parameter is
        ' ByVal, so only the local copy changes.
        MarcaEfectividad = Replace(MarcaEfectividad, "'", "''")

        ' sSelect stays empty unless one of these three data types is active, and then the outer
        ' select ends with "from (" and no inner columns from here.
        If is_Matricul("") Or is_VO("") Or is_Ventas("") Then
            If is_Geografia() OrElse hayFiltroGeografia() Then
                ' With a network id other than "0" and network data present, each row's mmes is
                ' multiplied by split before summing. The CASE tests marca outside the aggregate,
                ' which is why marca is appended to GroupG at the end.
                If Declaraciones.UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    sSelect = " Select marca=case when marca='" & MarcaEfectividad & "' then CONVERT(FLOAT,SUM(mmes*(split))) ELSE 0 END,resto=case when marca<>'" & MarcaEfectividad & "' then CONVERT(FLOAT,SUM(mmes*(split))) ELSE 0 END,"
                Else
                    sSelect = " Select marca=case when marca='" & MarcaEfectividad & "' then CONVERT(FLOAT,SUM(mmes)) ELSE 0 END,resto=case when marca<>'" & MarcaEfectividad & "' then CONVERT(FLOAT,SUM(mmes)) ELSE 0 END,"
                End If
            Else
                sSelect = " Select marca=case when marca='" & MarcaEfectividad & "' then CONVERT(FLOAT,SUM(mmes)) ELSE 0 END,resto=case when marca<>'" & MarcaEfectividad & "' then CONVERT(FLOAT,SUM(mmes)) ELSE 0 END,"
            End If

        End If

        ' These select columns match the GroupG additions below under the same conditions, so the
        ' two lists stay in step; change both together.
        If (is_ConsumoMed() Or is_GastoMedioMed()) Then
            SelectEfectividad = SelectEfectividad & "TotalConsumo,"
        End If

        If (is_ConsumoElectMed() Or is_GastoMedioElectMed()) Then
            SelectEfectividad = SelectEfectividad & "TotalConsumoElect,"
        End If

        If (is_GastoMedioMed Or is_GastoMedioElectMed()) Then
            If Not is_Fuel() Then
                SelectEfectividad = SelectEfectividad & "fuel,"
            End If

            ' The date columns are added only when none of year, month or year-month is already a
            ' dimension.
            If Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                SelectEfectividad = SelectEfectividad & "strAnio,strMes,fecha,"
            End If

        End If

        If (is_ConsumoMed() Or is_GastoMedioMed()) Then
            GroupG = GroupG & "TotalConsumo,"
        End If

        If (is_ConsumoElectMed() Or is_GastoMedioElectMed()) Then
            GroupG = GroupG & "TotalConsumoElect,"
        End If

        If (is_GastoMedioMed Or is_GastoMedioElectMed()) Then
            If Not is_Fuel() Then
                GroupG = GroupG & "fuel,"
            End If

            If Not is_AñoMes() And Not is_Mes() And Not is_Año() Then
                GroupG = GroupG & "strAnio,strMes,fecha,"
            End If

        End If

        ' Only the select loses its trailing comma here; GroupEfectividad keeps it until the end
        ' of the method.
        If SelectEfectividad.Length > 0 Then SelectEfectividad = Left(SelectEfectividad, SelectEfectividad.Length - 1)
        GroupEfectividad = GroupG

        cTramos = ""

        If is_Cilindrada() Then
            ' FillSqlTramos gives the band expression that SelectG carries; swapping it for the
            ' alias trCCAg makes the outer select read the banded column by name. An empty result
            ' means no bands are defined, so the build stops.
            cTramos = frmTramosComp.FillSqlTramos("CC")

            If cTramos = "" Then
                MsgBox("No hay tramos de cilindrada", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trCCAg")

            ' The three patterns cover cc in the middle after a space, right after a comma, and
            ' first after "by". Other band blocks below use the same scheme.
            GroupEfectividad = GroupEfectividad.Replace(" cc,", " trCCAg,")
            GroupEfectividad = GroupEfectividad.Replace(",cc", ",trCCAg")
            GroupEfectividad = GroupEfectividad.Replace("by cc", "by trCCAg")
        End If

        If is_Potencia() Then
            cTramos = frmTramosComp.FillSqlTramos("CV")

            If cTramos = "" Then
                MsgBox("No hay tramos de potencia", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trCVAg")
            GroupEfectividad = GroupEfectividad.Replace(" cv,", " trCVAg,")
            GroupEfectividad = GroupEfectividad.Replace(",cv", ",trCVAg")
            GroupEfectividad = GroupEfectividad.Replace("by cv", "by trCVAg")
        End If

        If is_Peso() Then
            cTramos = frmTramosComp.FillSqlTramos("PESO")

            If cTramos = "" Then
                MsgBox("No hay tramos de peso", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trPesoAg")
            GroupEfectividad = GroupEfectividad.Replace(" peso,", " trPesoAg,")
            GroupEfectividad = GroupEfectividad.Replace(",peso", ",trPesoAg")
            GroupEfectividad = GroupEfectividad.Replace("by peso", "by trPesoAg")
        End If

        If is_Precio() Then
            cTramos = frmTramosComp.FillSqlTramos("PRECIO")

            If cTramos = "" Then
                MsgBox("No hay tramos de precio", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trPrecioAg")
            GroupEfectividad = GroupEfectividad.Replace(" precio,", " trPrecioAg,")
            GroupEfectividad = GroupEfectividad.Replace(",precio", ",trPrecioAg")
            GroupEfectividad = GroupEfectividad.Replace("by precio", "by trPrecioAg")
        End If

        If is_Promocion() OrElse is_PrecioDesc() Then
            ' Both the promotion and the discounted-price dimension use the PROMOCIÓN bands and
            ' the same alias.
            cTramos = frmTramosComp.FillSqlTramos("PROMOCIÓN")

            If cTramos = "" Then
                MsgBox("No hay tramos de promoción", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trPrecioDescAg")
            GroupEfectividad = GroupEfectividad.Replace(" promocion,", " trPrecioDescAg,")
            GroupEfectividad = GroupEfectividad.Replace(",promocion", ",trPrecioDescAg")
            GroupEfectividad = GroupEfectividad.Replace("by promocion", "by trPrecioDescAg")
        End If

        If is_EmisionesWLTP() Then
            cTramos = frmTramosComp.FillSqlTramos("EMISIONESWLTP")

            If cTramos = "" Then
                MsgBox("No hay tramos de emisones WLTP", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trEmisionesWLTPAg")
            GroupEfectividad = GroupEfectividad.Replace(" emisiones_WLTP,", " trEmisionesWLTPAg,")
            GroupEfectividad = GroupEfectividad.Replace(",emisiones_WLTP", ",trEmisionesWLTPAg")
            GroupEfectividad = GroupEfectividad.Replace("by emisiones_WLTP", "by trEmisionesWLTPAg")
        End If

        If is_Emisiones() Then
            cTramos = frmTramosComp.FillSqlTramos("EMISIONES")

            If cTramos = "" Then
                MsgBox("No hay tramos de emisones", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cTramos, "trEmisionesAg")
            GroupEfectividad = GroupEfectividad.Replace(" emisiones,", " trEmisionesAg,")
            GroupEfectividad = GroupEfectividad.Replace(",emisiones", ",trEmisionesAg")
            GroupEfectividad = GroupEfectividad.Replace("by emisiones", "by trEmisionesAg")
        End If

        If is_AgrupadoCanales() Then
            ' Channel groups work like bands: the grouped expression in the select is replaced by
            ' the alias trCanalesAg.
            cCanal = frmAgrupados.FillSqlAgrupados("CANALES")

            If cCanal = "" Then
                MsgBox("No hay agrupados de canales", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cCanal, "trCanalesAg")

            ' When the raw and grouped channel dimensions are both selected, only the first
            ' "canales" is rewritten, so the other copy stays raw. Example: "group by
            ' canales,marca" gives pos 10, Remove(9,7) leaves "group by ,marca", and the insert
            ' gives "group by trCanalesAg,marca".
            If isCanalesAndAgrupadoCanales() Then
                Dim pos As Integer
                pos = InStr(GroupEfectividad, "canales")
                GroupEfectividad = GroupEfectividad.Remove(pos - 1, Len("canales"))
                GroupEfectividad = GroupEfectividad.Substring(0, pos - 1) & "trCanalesAg" & GroupEfectividad.Substring(pos - 1, GroupEfectividad.Length - pos + 1)
            Else
                GroupEfectividad = GroupEfectividad.Replace(" canales,", " trCanalesAg,")
                GroupEfectividad = GroupEfectividad.Replace(",canales", ",trCanalesAg")
                GroupEfectividad = GroupEfectividad.Replace("by canales", "by trCanalesAg")
            End If
        End If

        If is_AgrupadoSubCanales() Then
            cCanal = frmAgrupados.FillSqlAgrupados("SUBCANALES")

            If cCanal = "" Then
                MsgBox("No hay agrupados de Subcanales", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cCanal, "trSubCanalesAg")

            If isCanalesAndAgrupadoSubCanales() Then
                Dim pos As Integer
                ' Same first-occurrence rewrite for SUBCANAL. In the other branch, "SUBCANAL," is
                ' matched without a leading space and becomes " trSubCanalesAg,".
                pos = InStr(GroupEfectividad, "SUBCANAL")
                GroupEfectividad = GroupEfectividad.Remove(pos - 1, Len("SUBCANAL"))
                GroupEfectividad = GroupEfectividad.Substring(0, pos - 1) & "trSubCanalesAg" & GroupEfectividad.Substring(pos - 1, GroupEfectividad.Length - pos + 1)
            Else
                GroupEfectividad = GroupEfectividad.Replace("SUBCANAL,", " trSubCanalesAg,")
                GroupEfectividad = GroupEfectividad.Replace(",SUBCANAL", ",trSubCanalesAg")
                GroupEfectividad = GroupEfectividad.Replace("by SUBCANAL", "by trSubCanalesAg")
            End If
        End If

        If is_AgrupadoBodyType() Then
            cCanal = frmAgrupados.FillSqlAgrupados("BODYTYPE")

            If cCanal = "" Then
                MsgBox("No hay agrupados de body type", MsgBoxStyle.Exclamation, "Simmix")
                Return False
            End If

            SelectEfectividad = SelectEfectividad.Replace(cCanal, "trBodyTypeAg")

            ' Same first-occurrence rewrite for bodyType when both body type forms are selected.
            If isBodyTypeAndAgrupadoBodyType() Then
                Dim pos As Integer
                pos = InStr(GroupEfectividad, "bodyType")
                GroupEfectividad = GroupEfectividad.Remove(pos - 1, Len("bodyType"))
                GroupEfectividad = GroupEfectividad.Substring(0, pos - 1) & "trBodyTypeAg" & GroupEfectividad.Substring(pos - 1, GroupEfectividad.Length - pos + 1)
            Else
                GroupEfectividad = GroupEfectividad.Replace(" bodyType,", " trBodyTypeAg,")
                GroupEfectividad = GroupEfectividad.Replace(",bodyType", ",trBodyTypeAg")
                GroupEfectividad = GroupEfectividad.Replace("by bodyType", "by trBodyTypeAg")
            End If
        End If

        If Declaraciones.agrTerritorio <> "" Then
            ' A comma is added only if the list does not already end with one. For example, "a,b"
            ' becomes "a,b,agtr " and "" becomes "agtr ".
            If SelectEfectividad = "" OrElse SelectEfectividad.LastIndexOf(",") = SelectEfectividad.Length - 1 Then
                SelectEfectividad = SelectEfectividad & "agtr "
            Else
                SelectEfectividad = SelectEfectividad & ",agtr "
            End If

            If GroupEfectividad = "" OrElse GroupEfectividad.LastIndexOf(",") = GroupEfectividad.Length - 1 Then
                GroupEfectividad = GroupEfectividad & "agtr "
            Else
                GroupEfectividad = GroupEfectividad & ",agtr "
            End If
        End If

        ' The fixed prefix already ends at mmes, so a leading comma is kept as is and otherwise
        ' one is inserted. For example, "canales" gives "...sum(mmes) as mmes,canales from (".
        ' Substring(0,1) expects SelectEfectividad to be non-empty here.
        If SelectEfectividad.Substring(0, 1) = "," Then
            SelectEfectividad = "Select sum(marca) as marca,sum(resto) as resto,sum(mmes) as mmes" & SelectEfectividad & " from (" & sSelect
        Else
            SelectEfectividad = "Select sum(marca) as marca,sum(resto) as resto,sum(mmes) as mmes," & SelectEfectividad & " from (" & sSelect
        End If

        ' Removing the keyword lets SelectG follow sSelect's trailing comma as the rest of the
        ' inner column list.
        SelectG = SelectG.Replace("Select", "")
        ' ") a " closes the subquery opened by "from (" and names it a, so the outer group-by
        ' refers to the subquery's columns.
        GroupEfectividad = ") a " & GroupEfectividad

        ' This removes the trailing comma that GroupG's appended columns left behind.
        If GroupEfectividad.LastIndexOf(",") = GroupEfectividad.Length - 1 Then
            GroupEfectividad = GroupEfectividad.Substring(0, GroupEfectividad.Length - 1)
        End If

        ' GroupG is the inner group-by. Adding marca is needed because the inner CASE expressions
        ' read marca outside SUM.
        If GroupG.EndsWith(",") Then GroupG = GroupG.Substring(0, GroupG.Length - 1)
        GroupG = GroupG & ",marca"
        Return True
    End Function
End Module
