' Answers yes/no questions about which dimensions the current cube layout uses, by searching the
' three layout strings VarCubo.VarCuboV, VarCuboH and VarCuboF for dimension names. Two functions
' first query the administration database for the dimension names the user is granted in a group,
' then search for each returned name. The rest search for fixed names or for names held in
' UserInfo and UserInfo.nivelesRed. Every search uses InStr with binary comparison, so matching is
' case- and accent-sensitive and any non-zero position counts as found. Callers need VarCubo and
' UserInfo filled first.
Imports PELRAVEL_Base

Partial Module Funciones

    ''' <summary>
    ''' Returns True when at least one geography dimension granted to the user appears in the
    ''' vertical layout string; the horizontal and filter strings are not searched here, unlike in
    ''' is_Tiempos.
    ''' </summary>
    Public Function is_GeograficaVertical() As Boolean

        is_GeograficaVertical = False

        ' Joins the user's grants to the dimension and group tables for the current user,
        ' password, product and database, with DoM=0. It keeps every dimension of group
        ' 'Geografía' plus the single 'Habitat' dimension of group 'Geotipos', and only versions
        ' up to frmPass_new.versionSIMMIX. Each value has its single quotes doubled before it is
        ' placed inside the quoted SQL literal.
        Dim cad_SQL As String = "SELECT d.iddimmed,g.Grupo,d.DimMed " & _
        "FROM administracionOnline.dbo.usrGrpdimsmedsOnline u,administracionOnline.dbo.dimsmeds d,administracionOnline.dbo.gruposdims g " & _
        " WHERE u.dom = d.dom " & _
        "And g.DoM = d.DoM " & _
        "And g.IdGrp = u.IdGrp " & _
        "And g.IdGrp = u.IdGrp " & _
        "And u.iddimmed = d.iddimmed " & _
        "And d.producto = u.product " & _
        "AND u.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
        "AND u.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
        "AND u.product='" & Replace(UserInfo.Product, "'", "''") & "' " & _
        "AND u.bbdd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & _
        "AND d.DoM=0 " & _
        "AND (g.Grupo='Geografía' or (g.Grupo='Geotipos' and d.dimmed='Habitat')) " & _
        "AND VERSION<='" & Replace(frmPass_new.versionSIMMIX, "'", "''") & "' "

        Dim ds_ As DataSet = New DataSet
        ' The rows are read from the table named "Table", the same name that is passed to the
        ' reader here.
        ds_ = WebDs.MyReader(cad_SQL, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

        ' With no rows the loop is skipped and the function keeps its initial False.
        If ds_.Tables.Item("Table").Rows.Count > 0 Then
            For i = 0 To ds_.Tables.Item("Table").Rows.Count - 1
                ' Item(2) is DimMed, the third column in the SELECT. The name is searched without
                ' surrounding quotes, so it also matches when it appears inside a longer name. The
                ' loop does not stop at the first hit, but later rows can only set True again, so
                ' the result is the same.
                If InStr(1, VarCubo.VarCuboV, ds_.Tables.Item("Table").Rows(i).Item(2).ToString, CompareMethod.Binary) Then
                    is_GeograficaVertical = True
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Same query shape as is_GeograficaVertical, restricted to group 'Tiempos'. It returns True if
    ''' any granted time dimension occurs in any of the three layout strings.
    ''' </summary>
    Public Function is_Tiempos() As Boolean

        is_Tiempos = False

        Dim cad_SQL As String = "SELECT d.iddimmed,g.Grupo, d.DimMed " & _
        "FROM administracionOnline.dbo.usrGrpdimsmedsOnline u,administracionOnline.dbo.dimsmeds d,administracionOnline.dbo.gruposdims g " & _
        " WHERE u.dom = d.dom " & _
        "And g.DoM = d.DoM " & _
        "And g.IdGrp = u.IdGrp " & _
        "And g.IdGrp = u.IdGrp " & _
        "And u.iddimmed = d.iddimmed " & _
        "And d.producto = u.product " & _
        "AND u.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
        "AND u.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
        "AND u.product='" & Replace(UserInfo.Product, "'", "''") & "' " & _
        "AND u.bbdd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & _
        "AND d.DoM=0 " & _
        "AND g.Grupo='Tiempos' " & _
        "AND VERSION<='" & Replace(frmPass_new.versionSIMMIX, "'", "''") & "' "

        Dim ds_ As DataSet = New DataSet
        ds_ = WebDs.MyReader(cad_SQL, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)

        ' An empty result leaves False.
        If ds_.Tables.Item("Table").Rows.Count > 0 Then
            For i = 0 To ds_.Tables.Item("Table").Rows.Count - 1
                ' The three checks are independent, so a name found in only one of the vertical,
                ' horizontal or filter strings is enough to return True.
                If InStr(1, VarCubo.VarCuboV, ds_.Tables.Item("Table").Rows(i).Item(2).ToString, CompareMethod.Binary) Then
                    is_Tiempos = True
                End If
                If InStr(1, VarCubo.VarCuboH, ds_.Tables.Item("Table").Rows(i).Item(2).ToString, CompareMethod.Binary) Then
                    is_Tiempos = True
                End If
                If InStr(1, VarCubo.VarCuboF, ds_.Tables.Item("Table").Rows(i).Item(2).ToString, CompareMethod.Binary) Then
                    is_Tiempos = True
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Returns True when any channel-related name is in the layout, or when a channel or subchannel
    ''' selection is held in VarCanales even if no such dimension is placed in the cube.
    ''' </summary>
    Public Function is_canales_o_subcanales() As Boolean

        is_canales_o_subcanales = False

        ' The search pattern includes the single quotes, so it matches a whole quoted item and not
        ' a name that merely contains Renting.
        If InStr(1, VarCubo.VarCuboV, "'Renting'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Renting'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Renting'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If

        If InStr(1, VarCubo.VarCuboV, "'Canales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Canales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Canales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If

        If InStr(1, VarCubo.VarCuboV, "'SubCanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'SubCanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'SubCanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If

        If InStr(1, VarCubo.VarCuboV, "'Dsg SubCanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Dsg SubCanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Dsg SubCanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If

        ' The binary comparison is case-sensitive, so this pattern with lowercase "canales" does
        ' not match an item spelled 'Agrp SubCanales', and 'SubCanales' does not match it either.
        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'", CompareMethod.Binary) Then
            is_canales_o_subcanales = True
        End If

        ' This test is independent of the layout strings. A non-empty channel or subchannel value
        ' alone makes the result True.
        If VarCanales.Var_Canales <> "" Or VarCanales.Var_SubCanales <> "" Then
            is_canales_o_subcanales = True
        End If

    End Function

    ''' <summary>
    ''' Returns True when any geography name is in any of the three layout strings. The names
    ''' checked are the fixed region, province, municipality and postal-code items plus the
    ''' user-specific network level names, codes, ids and concatenated dimensions from
    ''' UserInfo.nivelesRed.
    ''' </summary>
    Public Function is_Geografia() As Boolean

        is_Geografia = False

        ' If any one of the three strings is Nothing, none of the checks run and the result stays
        ' False, even when another string holds a geography item.
        If VarCubo.VarCuboF Is Nothing = False Then
            If VarCubo.VarCuboH Is Nothing = False Then
                If VarCubo.VarCuboV Is Nothing = False Then

                    If InStr(1, VarCubo.VarCuboV, "'Región'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'Región'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'Región'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    ' The level name is wrapped in quotes before searching. If Nivel1 is empty,
                    ' the pattern becomes two adjacent quotes, which matches wherever the layout
                    ' string has that pair.
                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel1 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel1 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel1 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel2 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel2 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel2 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel3 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel3 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel3 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel4 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel4 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel4 & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    ' Codes and ids are matched the same way as names, so a layout item whose
                    ' quoted text equals one of these values also counts as geography.
                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel3_Cod & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel3_Cod & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel3_Cod & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel4_Cod & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel4_Cod & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel4_Cod & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel1_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel1_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel1_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel2_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel2_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel2_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel3_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel3_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel3_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel4_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel4_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel4_Id & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If


                    ' These fixed items and the per-user levels are tested in full; no check stops
                    ' the function early.
                    If InStr(1, VarCubo.VarCuboV, "'Provincia'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'Provincia'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'Provincia'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'Municipio'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'Municipio'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'Municipio'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    ' The quotes keep the items apart. For example, searching for 'Municipio' with
                    ' its quotes finds nothing in 'Municipio-Cp', because the closing quote does
                    ' not match the hyphen. Each of the two is therefore tested separately.
                    If InStr(1, VarCubo.VarCuboV, "'Municipio-Cp'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'Municipio-Cp'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'Municipio-Cp'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'Cp'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'Cp'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'Cp'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    ' The concatenated-dimension names for levels 3 and 4 complete the list; level
                    ' 1 and 2 have no such field checked here.
                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel3_DimConc & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel3_DimConc & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel3_DimConc & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                    If InStr(1, VarCubo.VarCuboV, "'" & UserInfo.nivelesRed.Nivel4_DimConc & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboH, "'" & UserInfo.nivelesRed.Nivel4_DimConc & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If
                    If InStr(1, VarCubo.VarCuboF, "'" & UserInfo.nivelesRed.Nivel4_DimConc & "'", CompareMethod.Binary) Then
                        is_Geografia = True
                    End If

                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns True if the quoted item 'Provincia' is in any layout string. It has no Nothing
    ''' guard, but InStr treats a Nothing string as empty and returns 0, so a missing string simply
    ''' does not match.
    ''' </summary>
    Public Function is_Provincia() As Boolean

        is_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Provincia'", CompareMethod.Binary) Then
            is_Provincia = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Provincia'", CompareMethod.Binary) Then
            is_Provincia = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Provincia'", CompareMethod.Binary) Then
            is_Provincia = True
        End If

    End Function
    ''' <summary>
    ''' Matches only the whole quoted item 'Habitat'.
    ''' </summary>
    Public Function is_Habitat() As Boolean

        is_Habitat = False

        If InStr(1, VarCubo.VarCuboV, "'Habitat'", CompareMethod.Binary) Then
            is_Habitat = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Habitat'", CompareMethod.Binary) Then
            is_Habitat = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Habitat'", CompareMethod.Binary) Then
            is_Habitat = True
        End If

    End Function

    ''' <summary>
    ''' Searches for Habitat without quotes, so unlike is_Habitat it also returns True when the word
    ''' appears inside a longer item name or unquoted text. For example, 'Habitat Rural' would match
    ''' here but not in is_Habitat.
    ''' </summary>
    Public Function is_Habitat_sinComillas() As Boolean

        is_Habitat_sinComillas = False

        If InStr(1, VarCubo.VarCuboV, "Habitat", CompareMethod.Binary) Then
            is_Habitat_sinComillas = True
        End If
        If InStr(1, VarCubo.VarCuboH, "Habitat", CompareMethod.Binary) Then
            is_Habitat_sinComillas = True
        End If
        If InStr(1, VarCubo.VarCuboF, "Habitat", CompareMethod.Binary) Then
            is_Habitat_sinComillas = True
        End If

    End Function

    ''' <summary>
    ''' Searches for UserInfo.Segm3 exactly as stored, without adding quotes. If Segm3 is an empty
    ''' string, InStr returns the start position 1 for any non-empty layout string, so the result
    ''' becomes True.
    ''' </summary>
    Public Function is_Segmento3() As Boolean

        is_Segmento3 = False

        If InStr(1, VarCubo.VarCuboV, UserInfo.Segm3, CompareMethod.Binary) Then
            is_Segmento3 = True
        End If
        If InStr(1, VarCubo.VarCuboH, UserInfo.Segm3, CompareMethod.Binary) Then
            is_Segmento3 = True
        End If
        If InStr(1, VarCubo.VarCuboF, UserInfo.Segm3, CompareMethod.Binary) Then
            is_Segmento3 = True
        End If

    End Function

    ''' <summary>
    ''' Same rule as is_Segmento3, using UserInfo.Segm4. An empty Segm4 therefore also counts as
    ''' found in any non-empty layout string.
    ''' </summary>
    Public Function is_Segmento4() As Boolean

        is_Segmento4 = False

        If InStr(1, VarCubo.VarCuboV, UserInfo.Segm4, CompareMethod.Binary) Then
            is_Segmento4 = True
        End If
        If InStr(1, VarCubo.VarCuboH, UserInfo.Segm4, CompareMethod.Binary) Then
            is_Segmento4 = True
        End If
        If InStr(1, VarCubo.VarCuboF, UserInfo.Segm4, CompareMethod.Binary) Then
            is_Segmento4 = True
        End If

    End Function

End Module
