Imports SIMMIX.Declaraciones
Imports SIMMIX.General
Imports System.Resources
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Accessibility
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPivotGrid
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.Map.Kml.Model
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.Localization
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraSpreadsheet.Model.History
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Layout
Imports DevExpress.XtraExport
Imports System.Deployment.Application
Imports simmix.Funciones
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Net.Mail
Imports DevExpress.XtraReports.Design
Imports System.Linq.Expressions
Imports DevExpress.XtraPivotGrid.Localization.PivotGridLocalizer
Imports AppLauncher

Partial Module Funciones

    ''' <summary>
    ''' Returns a fragment that starts with a comma and defines a column agtr through CASE, so it
    ''' can be appended to an existing select list. Each value in agrListTerritorio maps to itself,
    ''' and any other territory falls into the single ELSE group. Which column is tested depends on
    ''' agrTerritorio and on whether the query reads network tables or the terr alias.
    ''' </summary>
    Public Function ConstruirAgrupado() As String
        Dim Select_Terr As String = ""
        Dim terr As String = ""
        ' The catch-all label is written as a quoted SQL literal and closes the CASE expression,
        ' so the fragment is complete without further text from the caller.
        Dim Else_Terr As String = "ELSE  " & "'" & Chr(158) & " RESTO" & "'" & " END "
        Dim CASO_Terr As String = ", agtr=CASE "
        Dim VariableTerr As String = ""
        Dim i As Integer
        ' Names from the network tables (arma, region, zona, concesion, puntos, red) are only used
        ' when the user has a network other than "0" and ContieneDatosRed reports network content.
        ' Otherwise only province, municipality and postal code are recognised, and they are read
        ' from terr.
        If UserInfo.idRed <> "0" Then
            If ContieneDatosRed() Then
                Select Case agrTerritorio
                    Case "anombre"
                        VariableTerr = "arma.nombre"
                    Case "rnombre"
                        VariableTerr = "region.nombre"
                    Case "znombre"
                        VariableTerr = "zona.nombre"
                    Case "cnombre"
                        VariableTerr = "concesion.nombre"
                    Case "pnombre"
                        VariableTerr = "puntos.nombre"
                    Case "nprov"
                        VariableTerr = "provincia.provincia"
                    Case "nmuni"
                        VariableTerr = "red.nmuni"
                    Case "cpost"
                        VariableTerr = "red.cpost"
                End Select
            Else
                ' Without network content only the three plain geographic groupings have a column,
                ' so the network-level codes are not matched in this branch.
                Select Case agrTerritorio
                    Case "nprov"
                        VariableTerr = "terr.provincia"
                    Case "nmuni"
                        VariableTerr = "terr.nmuni"
                    Case "cpost"
                        VariableTerr = "terr.cpost"
                End Select
            End If

        Else
            ' This is the same mapping as the branch above, used when the user has no network, so
            ' both paths read province, municipality and postal code from terr.
            Select Case agrTerritorio
                Case "nprov"
                    VariableTerr = "terr.provincia"
                Case "nmuni"
                    VariableTerr = "terr.nmuni"
                Case "cpost"
                    VariableTerr = "terr.cpost"
            End Select

        End If

        ' One WHEN is added per list entry, with quotes doubled on both sides. For example,
        ' {"MADRID", "O'NE"} with terr.provincia gives WHEN terr.provincia='MADRID' THEN 'MADRID'
        ' WHEN terr.provincia='O''NE' THEN 'O''NE'. An empty array has UBound -1, so only the ELSE
        ' remains.
        For i = 0 To UBound(agrListTerritorio)
            terr = terr & "WHEN " & VariableTerr & "=" & "'" & Replace(agrListTerritorio(i), "'", "''") & "'" & " THEN " & "'" & Replace(agrListTerritorio(i), "'", "''") & "' "
        Next

        Return CASO_Terr & terr & Else_Terr
    End Function
    ''' <summary>
    ''' Turns the comma-separated letters in VarEficiencia.Var_Eficiencia into one parenthesised OR
    ''' of vintrscom ranges. The result ends with "and ", so the caller can place further conditions
    ''' after it. Letters that match no case are skipped.
    ''' </summary>
    Private Function ConstruirWhereEficiencia()

        Dim FiltroWhereEficiencia = " ("
        Dim Val_Eficiencia_Dobles() As String = Split(VarEficiencia.Var_Eficiencia, ",")

        For Each str1 As String In Val_Eficiencia_Dobles
            Dim str2 As String
            ' Quotes are stripped so that entries stored as 'A' compare equal to the plain case
            ' labels.
            str2 = Replace(str1, "'", "")


            Select Case str2

                ' The bands A to G run in ascending order of vintrscom, and adjacent bands meet at
                ' their shared bounds. "-" matches only the two exact values listed in its case.
                Case "A"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom > -100 And vintrscom < -25) OR "
                Case "B"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom >= -25 And vintrscom < -15) OR "
                Case "C"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom >= -15 And vintrscom < -4.999999999999) OR "
                Case "D"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom <= 5 And vintrscom >= -4.999999999998) OR "
                Case "E"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom <= 15 And vintrscom > 5) OR "
                Case "F"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom <= 25 And vintrscom > 15) OR "
                Case "G"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom > 25) OR "
                Case "-"
                    FiltroWhereEficiencia = FiltroWhereEficiencia & " (vintrscom = -4.999999999999 OR vintrscom = -100) OR "
            End Select

        Next

        ' This removes the trailing "OR " left by the last band. For example, "'A','G'" gives " (
        ' (vintrscom > -100 And vintrscom < -25) OR  (vintrscom > 25) ) and ".
        FiltroWhereEficiencia = FiltroWhereEficiencia.ToString.Substring(0, FiltroWhereEficiencia.ToString().Length() - 3)
        FiltroWhereEficiencia = FiltroWhereEficiencia & ") and "

        Return FiltroWhereEficiencia


    End Function
    ''' <summary>
    ''' Reports whether the current query touches network data. That is the case when a region other
    ''' than "00", a zone, a dealership or a point-of-sale filter is set. It is also the case when
    ''' any of the V, F or H cube strings contains "Región", "Habitat", "Provincia", "Municipio",
    ''' "Cp", or any network level name, code, id or DimConc value from UserInfo.nivelesRed.
    ''' Contains is case-sensitive. ConstruirAgrupado and ConstruirGSelectA use the result to choose
    ''' between network tables and terr, and to decide whether to apply split.
    ''' </summary>
    Private Function ContieneDatosRed() As Boolean


        ContieneDatosRed = (((VarTerritorio.Var_Region <> "" AndAlso VarTerritorio.Var_Region <> "00") OrElse
                          (VarTerritorio.Var_Zona <> "") OrElse
                          (VarTerritorio.Var_Concesion <> "") OrElse
                          (VarTerritorio.Var_PtosVenta <> "") OrElse
                          (VarCubo.VarCuboV.Contains("Región")) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel1)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel2)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel3)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel4)) OrElse
                          (VarCubo.VarCuboF.Contains("Región")) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel1)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel2)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel3)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel4)) OrElse
                          (VarCubo.VarCuboH.Contains("Región")) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel1)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel2)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel3)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel4)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel3_Cod)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel3_Cod)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel3_Cod)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel4_Cod)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel4_Cod)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel4_Cod)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel1_Id)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel1_Id)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel1_Id)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel2_Id)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel2_Id)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel2_Id)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel4_Id)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel4_Id)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel4_Id)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel3_Id)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel3_Id)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel3_Id)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel4_DimConc)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel4_DimConc)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel4_DimConc)) OrElse
                          (VarCubo.VarCuboV.Contains(UserInfo.nivelesRed.Nivel3_DimConc)) OrElse
                          (VarCubo.VarCuboF.Contains(UserInfo.nivelesRed.Nivel3_DimConc)) OrElse
                          (VarCubo.VarCuboH.Contains(UserInfo.nivelesRed.Nivel3_DimConc)) OrElse
                          (VarCubo.VarCuboV.Contains("Habitat") OrElse (VarCubo.VarCuboF.Contains("Habitat")))) OrElse VarCubo.VarCuboH.Contains("Habitat")) = True Or
            VarCubo.VarCuboV.Contains("Provincia") = True OrElse VarCubo.VarCuboF.Contains("Provincia") = True OrElse VarCubo.VarCuboH.Contains("Provincia") = True _
            Or VarCubo.VarCuboV.Contains("Municipio") = True OrElse VarCubo.VarCuboF.Contains("Municipio") = True OrElse VarCubo.VarCuboH.Contains("Municipio") = True _
             Or VarCubo.VarCuboV.Contains("Municipio-Cp") = True OrElse VarCubo.VarCuboF.Contains("Municipio-Cp") = True OrElse VarCubo.VarCuboH.Contains("Municipio-Cp") = True _
             Or VarCubo.VarCuboV.Contains("Cp") = True OrElse VarCubo.VarCuboF.Contains("Cp") = True OrElse VarCubo.VarCuboH.Contains("Cp") = True

    End Function
    ''' <summary>
    ''' Fills SelectG, WhereG and GroupG for the grouped query and returns True. It returns False
    ''' when ContruirSelectGFromDimensiones fails, and in that case the outputs are left as reset
    ''' below. When a territory grouping is set, it also appends agtr to the module-level selectDim
    ''' and groupDim.
    ''' </summary>
    Private Function ConstruirGSelectA(ByVal MatrizDim As Object, ByRef SelectG As String, ByRef WhereG As String, ByRef GroupG As String) As Boolean

        Dim NodoDelim As String = ";>;"
        Dim DatoDelim As String = ";"
        Dim FiltroDim As String = ""
        Dim FiltroTer As String = ""
        Dim FiltroDSeg As String = ""
        Dim FiltroSeg As String = ""
        Dim FiltroCanales As String = ""
        Dim FiltroScRate As String = ""
        Dim FiltroProducto As String = ""
        Dim Aplicar_Filtro_Territorio As Boolean = True

        ' The outputs are reset before the dimension builder runs, so a failed build never returns
        ' text from an earlier call.
        SelectG = ""
        WhereG = ""
        GroupG = "group by "

        If ContruirSelectGFromDimensiones(MatrizDim, False, True) = False Then Return False

        ' Both monthly measures are multiplied by split before summing only when geography is
        ' involved, the user has a network and network data is present. In every other case they
        ' are summed unweighted. matraa is always the constant 0.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If UserInfo.idRed <> "0" Then
                If ContieneDatosRed() Then
                    SelectG = "Select " & "CONVERT(FLOAT, Sum(mmes * split)) AS mmes, CONVERT(FLOAT, Sum(mmesa * split)) as mmesa,0 as matraa" & "," & SelectG
                Else
                    SelectG = "Select " & "CONVERT(FLOAT, Sum(mmes)) AS mmes, CONVERT(FLOAT, Sum(mmesa)) as mmesa,0 as matraa" & "," & SelectG
                End If
            Else
                SelectG = "Select " & "CONVERT(FLOAT, Sum(mmes)) AS mmes, CONVERT(FLOAT, Sum(mmesa)) as mmesa,0 as matraa" & "," & SelectG
            End If
        Else
            SelectG = "Select " & "CONVERT(FLOAT, Sum(mmes)) AS mmes, CONVERT(FLOAT, Sum(mmesa)) as mmesa,0 as matraa" & "," & SelectG
        End If

        ' The base joins link datos, the segmentation table for UserInfo.idSeg and m through
        ' PRICARID. The following lines add joins only for the dimensions that are in use.
        WhereG = "where " & "datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=" & UserInfo.idSeg & "  and " & "datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID "
        If is_Servicio() Then WhereG = WhereG & "AND convert(tinyint, SERV.ID) = m.servicio "
        If is_TipoMatricula() Then WhereG = WhereG & "AND CLSMAT.ID=m.clsmat "
        If is_Actividad() Then WhereG = WhereG & "AND ACTIV.ID=m.pfpj "

        ' With network data, or when municipality or postal code is included, t joins m on
        ' province, municipality and postal code. Otherwise it joins on province alone. Each
        ' branch ends in "and " so the filters below can follow.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            If UserInfo.redes = True AndAlso UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                WhereG = WhereG & " and " & "t.idprov=m.idprov and " & "t.nmuni=m.nmuni and " & "t.cpost=m.cpost and "
            ElseIf incluirMuniCp() Then
                WhereG = WhereG & " and " & "t.idprov=m.idprov and " & "t.nmuni=m.nmuni and " & "t.cpost=m.cpost and "
            Else
                WhereG = WhereG & " and " & "t.idprov=m.idprov and "
            End If
        Else
            WhereG = WhereG & " and "
        End If

        ' Each non-empty filter adds "column in (list)" with its list text inserted as stored. The
        ' list must therefore already be valid quoted SQL.
        If VarProducto.Var_Licencias <> "" Then WhereG = WhereG & " " & "bodytype in(" & VarProducto.Var_Licencias & ") and "
        ' The channel filter needs three things: brand channels enabled, a non-empty CanalesMarca
        ' and a selected channel list.
        If UserInfo.UsarCanalesMarca And UserInfo.CanalesMarca <> "" Then
            If Not VarCanales.Var_Canales = "" Then
                WhereG = WhereG & " " & "canales in (" & VarCanales.Var_Canales & ") and"
            End If
        End If

        ' The market, segment, subsegment, brand, model and version filters are left out when
        ' agrProducto names the same field.
        If VarProducto.Var_Mercado <> "" Then
            If agrProducto <> "mercado" Then WhereG = WhereG & " " & "mercado in (" & VarProducto.Var_Mercado & ") and "
        End If
        ' Var_SEG_CC is appended as a complete condition rather than as an IN list.
        If VarProducto.Var_SEG_CC <> "" Then WhereG = WhereG & VarProducto.Var_SEG_CC & " and "
        If VarProducto.Var_Seg <> "" Then
            If agrProducto <> "seg" Then WhereG = WhereG & " " & "SEG_ID_SEGMENTACIONES.seg in (" & VarProducto.Var_Seg & ") and "
        End If
        If VarProducto.Var_SubSeg <> "" Then
            If agrProducto <> "subseg" Then WhereG = WhereG & " " & "SEG_ID_SEGMENTACIONES.subseg in (" & VarProducto.Var_SubSeg & ") and "
        End If
        If VarProducto.Var_Marca <> "" Then
            If agrProducto <> "marca" Then WhereG = WhereG & " " & "marca in (" & VarProducto.Var_Marca & ") and"
        End If

        If VarProducto.Var_Modelo <> "" Then
            If agrProducto <> "modelo" Then WhereG = WhereG & " " & "modelo in (" & VarProducto.Var_Modelo & ") and"
        End If

        If VarProducto.Var_ModelYear <> "" Then WhereG = WhereG & " " & "modelyear in (" & VarProducto.Var_ModelYear & ") and"
        If VarProducto.Var_SerieAnio <> "" Then WhereG = WhereG & " " & "serieanio in (" & VarProducto.Var_SerieAnio & ") and"
        If VarProducto.Var_SerieMes <> "" Then WhereG = WhereG & " " & "seriemes in (" & VarProducto.Var_SerieMes & ") and"

        If VarProducto.Var_BodyType <> "" Then WhereG = WhereG & " " & "bodytype in (" & VarProducto.Var_BodyType & ") and"
        If VarProducto.Var_NPtas <> "" Then WhereG = WhereG & " " & "nptas in (" & VarProducto.Var_NPtas & ") and"
        If VarProducto.Var_Traccion <> "" Then WhereG = WhereG & " " & "traccion in (" & VarProducto.Var_Traccion & ") and"
        If VarProducto.Var_Fuel <> "" Then WhereG = WhereG & " " & "fuel in (" & VarProducto.Var_Fuel & ") and"
        If VarProducto.Var_CC <> "" Then WhereG = WhereG & " " & "CC in (" & VarProducto.Var_CC & ") and"
        If VarProducto.Var_NumCil <> "" Then WhereG = WhereG & " " & "numcil in (" & VarProducto.Var_NumCil & ") and"
        If VarProducto.Var_CV <> "" Then WhereG = WhereG & " " & "CV in (" & VarProducto.Var_CV & ") and"
        If VarProducto.Var_Cambio <> "" Then WhereG = WhereG & " " & "cambio in (" & VarProducto.Var_Cambio & ") and"
        If VarProducto.Var_Peso <> "" Then WhereG = WhereG & " " & "peso in (" & VarProducto.Var_Peso & ") and"
        If VarProducto.Var_Precio <> "" Then WhereG = WhereG & " " & "precio in (" & VarProducto.Var_Precio & ") and"
        If VarProducto.Var_Promocion <> "" Then WhereG = WhereG & " " & "promocion in (" & VarProducto.Var_Promocion & ") and"
        If VarProducto.Var_Emisiones <> "" Then WhereG = WhereG & " " & "emisiones in (" & VarProducto.Var_Emisiones & ") and"
        If VarProducto.Var_Version <> "" Then
            If agrProducto <> "version" Then WhereG = WhereG & " " & "version in (" & VarProducto.Var_Version & ") and"
        End If

        ' Every appended piece ends in either " and" or "and ", and both are four characters.
        ' Cutting four characters therefore removes the last connective. For example, "marca in
        ' ('X') and" becomes "marca in ('X')".
        WhereG = Left(WhereG, Len(WhereG) - 4)

        ' agtr is appended to all four lists, with a comma added only when the text does not
        ' already end in one. For example, "group by " becomes "group by ,agtr ", while "group by
        ' marca," becomes "group by marca,agtr ". The matching column comes from
        ' ConstruirAgrupado.
        If agrTerritorio <> "" Then
            If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
                SelectG = SelectG & "agtr "
            Else
                SelectG = SelectG & ",agtr "
            End If

            Dim Terr_Group As String = agrTerritorio

            If agrTerritorio = "nmuni" Or agrTerritorio = "cpost" Then
                Terr_Group = "m." & agrTerritorio
            End If

            If GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
                GroupG = GroupG & "agtr "
            Else
                GroupG = GroupG & ",agtr "
            End If
            If selectDim.LastIndexOf(",") = selectDim.Length - 1 Then
                selectDim = selectDim & "agtr "
            Else
                selectDim = selectDim & ",agtr "
            End If

            If groupDim.LastIndexOf(",") = groupDim.Length - 1 Then
                groupDim = groupDim & "agtr "
            Else
                groupDim = groupDim & ",agtr "
            End If


        End If

        ' A trailing comma left by the dimension builder is cut so the SELECT and GROUP BY stay
        ' valid. For example, "group by marca," becomes "group by marca".
        If SelectG.LastIndexOf(",") = SelectG.Length - 1 Then
            SelectG = SelectG.Substring(0, SelectG.Length - 1)
        End If
        If GroupG.LastIndexOf(",") = GroupG.Length - 1 Then
            GroupG = GroupG.Substring(0, GroupG.Length - 1)
        End If

        ' With provincial breakdown on, no geography in the cube and no territory filter (region
        ' "00"), the three-key join to t is removed from WhereG. The province-only join text does
        ' not match this replacement and is kept.
        Select Case UserInfo.desgloseProvincial
            Case True
                If is_Not_Geografia() = True And VarTerritorio.Var_Provincia = "" And
                    VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And
                    VarTerritorio.Var_Region = "00" And VarTerritorio.Var_Zona = "" And
                    VarTerritorio.Var_Concesion = "" Then
                    WhereG = Replace(WhereG, "and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost", "")
                Else
                    If is_Not_Geografia_SIN_Provincia() = True And
                        VarTerritorio.Var_Municipio = "" And VarTerritorio.Var_Cp = "" And
                    VarTerritorio.Var_Zona = "" And VarTerritorio.Var_Concesion = "" Then
                    End If
                End If
        End Select

        ConstruirGSelectA = True

    End Function

End Module
