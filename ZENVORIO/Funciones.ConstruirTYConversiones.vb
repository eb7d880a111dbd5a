Partial Module Funciones

    ''' <summary>
    ''' Builds a batch that materializes the allowed territories into the session temporary table
    ''' #tempT and returns it in SelectT. FromT, WhereT and GroupT are cleared first and, in the
    ''' network case, are also folded into SelectT. Nothing is built unless geography is a dimension
    ''' or a filter, or the caller is the population control; otherwise callers get four empty
    ''' strings.
    ''' </summary>
    Public Sub ConstruirT(ByRef SelectT As String, _
                          ByRef FromT As String, _
                          ByRef WhereT As String, _
                          ByRef GroupT As String,
                          Optional desde_btnEfectividad As Boolean = False,
                          Optional isMapaDundas As Boolean = False,
                          Optional senderName As String = "")


        ' crear la consulta para filtrar segun territorio
        ' para poder calcular las zonas sin estudio, los miembros seleccionados 
        ' en las listas si se puede pp no son suficientes.

        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""

        If is_Geografia() OrElse hayFiltroGeografia() OrElse senderName = "Población" Then
            ' AndAlso binds tighter than OrElse, so this runs when there is no territory grouping,
            ' or when there is one and the provincial breakdown setting is 2.
            If agrTerritorio = "" OrElse agrTerritorio <> "" AndAlso CInt(UserInfo.desgloseProvincial) = 2 Then
                ' The network branch applies when the user has a network id other than "0" and
                ' ContieneDatosRed reports data for it.
                If UserInfo.idRed <> "0" AndAlso
                   ContieneDatosRed() Then

                    'Debemos crear unas tablas temporales, porque las tablas de Redes no disponen de Claves
                    SelectT = "SELECT * INTO #idr_idp_redes_7 FROM idr_idp_redes_7 WHERE ID_RED ='" & EscaparSql(UserInfo.idRed) & "' " & _
                             "     AND EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             " SELECT * INTO #Region_Redes_7 FROM Region_Redes_7 WHERE ID_RED ='" & EscaparSql(UserInfo.idRed) & "' " & _
                             "     AND EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             " SELECT * INTO #Provincia FROM administracionOnline.dbo.usrProvinciasOnline WHERE IdUser = '" & EscaparSql(UserInfo.IdUser) & "' " & _
                             "      AND PassUser = '" & EscaparSql(UserInfo.PassUser) & "' " & _
                             "      AND Bbdd = '" & EscaparSql(UserInfo.DataBase) & "' " & _
                             "      AND Product = '" & EscaparSql(UserInfo.Product) & "' " & _
                             " SELECT * INTO #red_redes_7 FROM red_redes_7 WHERE EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             "      AND ID_RED ='" & EscaparSql(UserInfo.idRed) & "'" & _
                             " SELECT * INTO #zona_redes_7 FROM zona_redes_7 WHERE EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             "      AND ID_RED ='" & EscaparSql(UserInfo.idRed) & "'" & _
                             " SELECT * INTO #concesion_redes_7 FROM concesion_redes_7 WHERE EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             "      AND ID_RED ='" & EscaparSql(UserInfo.idRed) & "'" & _
                             " SELECT * INTO #puntosventa_redes_7 FROM puntosventa_redes_7 WHERE EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             "      AND ID_RED ='" & EscaparSql(UserInfo.idRed) & "'" & _
                             " SELECT * INTO #Arma_redes_7 FROM Arma_redes_7 WHERE EMPRESA = '" & EscaparSql(UserInfo.Red) & "' " & _
                             "      AND ID_RED ='" & EscaparSql(UserInfo.idRed) & "'" & _
                             " SELECT DISTINCT  " & _
                             " region.nombre AS rnombre,  " & _
                             "   arma.nombre AS anombre,   " & _
                             "   zona.nombre AS znombre," & _
                             "   concesion.nombre AS cnombre, " & _
                             "   concesion.idconcesion, " & _
                             "   concesion.codconcesion, " & _
                             "   puntos.NOMBRE AS pnombre, " & _
                             "    puntos.idpv, " & _
                             "    puntos.codpv,  " & _
                             "    provincia.idprov,   " & _
                             "   provincia.provincia AS nprov,   " & _
                             "   red.nmuni,  " & _
                             "   red.cpost,   " & _
                             "   ((SPLIT * 1.0) / 100) AS split INTO #tempT "

                    ' The joins run over the temporary copies made above. Each join also matches
                    ' EMPRESA and ID_RED, so rows from one network cannot pair with another
                    ' network's rows.
                    FromT = "FROM(((((( #idr_idp_redes_7" & " idr_idp " & _
                   "           INNER JOIN #region_redes_7" & " region ON idr_idp.IDREGION = region.IDREGION   " & _
                   "                                             And idr_idp.EMPRESA = region.EMPRESA    " & _
                   "                                             And idr_idp.ID_RED = region.ID_RED)     " & _
                   "          INNER JOIN #Provincia AS provincia ON idr_idp.IDPROV = provincia.IDPROV)   " & _
                   "          INNER JOIN #red_redes_7 red       ON provincia.IDPROV = red.IDPROV)       " & _
                   "          INNER JOIN #zona_redes_7" & " zona      ON red.IDZONA = zona.IDZONA     " & _
                   "                                            AND red.EMPRESA = zona.EMPRESA     " & _
                   "                                            AND red.ID_RED = zona.ID_RED     " & _
                   "                                            AND red.IDARMA = zona.IDARMA)    " & _
                   "          INNER JOIN #concesion_redes_7" & " concesion ON red.IDCONCESION = concesion.IDCONCESION      " & _
                   "                                             AND zona.IDZONA = concesion.IDZONA       " & _
                   "                                             AND zona.EMPRESA = concesion.EMPRESA       " & _
                   "                                             AND zona.ID_RED = concesion.ID_RED       " & _
                   "                                             AND zona.IDARMA = concesion.IDARMA)      " & _
                   "          INNER JOIN #puntosventa_redes_7" & " puntos ON red.IDCONCESION = puntos.IDCONCESION      " & _
                   "                                             AND red.IDZONA = puntos.IDZONA      " & _
                   "                                             AND red.EMPRESA = puntos.EMPRESA       " & _
                   "                                             AND red.ID_RED = puntos.ID_RED       " & _
                   "                                             AND red.IDPV = puntos.IDPV       " & _
                   "                                             AND red.IDARMA = puntos.IDARMA)      " & _
                           "          INNER JOIN " & "    #Arma_redes_7" & " Arma ON red.EMPRESA = Arma.EMPRESA " & _
                   "                                           AND red.ID_RED = Arma.ID_RED       " & _
                   "                                           AND red.IDARMA = Arma.IDARMA       "
                    ' When called from the effectiveness button with a territory grouping, the
                    ' region list is fixed to id 0 instead of the user's selection.
                    If desde_btnEfectividad Then
                        If Not agrTerritorio = "" Then
                            FromT = FromT & " WHERE region.IDREGION in (" & 0 & ") AND "
                        Else
                            FromT = FromT & " WHERE " & If(VarTerritorio.Var_Region <> "", "region.IDREGION in (" & VarTerritorio.Var_Region & ") AND ", "")
                        End If
                    Else
                        ' Without a region selection, FromT ends in " WHERE ", which is trimmed
                        ' later if no other condition follows.
                        FromT = FromT & " WHERE " & If(VarTerritorio.Var_Region <> "", "region.IDREGION in (" & VarTerritorio.Var_Region & ") AND ", "")
                    End If

                    ' WhereT collects the level filters that will follow the WHERE or AND left on
                    ' FromT.
                    WhereT = ""

                    ' Each level adds its id list plus the company and network id. A level is
                    ' skipped when it is the grouping level, so the grouped column is not
                    ' restricted. Every clause ends in "and".
                    If VarTerritorio.Var_AManager <> "" AndAlso agrTerritorio <> "anombre" Then
                        'se construira la parte del filtro where
                        ' pero ojo solo se puede desglosar o por region
                        ' o por zona  o filtrar si se desglosa por region
                        WhereT = String.Format("{0} arma.idarma in ({1}) and", WhereT, VarTerritorio.Var_AManager)
                        WhereT = String.Format("{0} arma.EMPRESA in ('{1}') and", WhereT, EscaparSql(UserInfo.Red))
                        WhereT = String.Format("{0} arma.ID_RED in ({1}) and", WhereT, UserInfo.idRed)
                    End If

                    If VarTerritorio.Var_Zona <> "" AndAlso agrTerritorio <> "znombre" Then
                        WhereT = String.Format("{0} zona.idzona in ({1}) and", WhereT, VarTerritorio.Var_Zona)
                        WhereT = String.Format("{0} zona.EMPRESA in ('{1}') and", WhereT, EscaparSql(UserInfo.Red))
                        WhereT = String.Format("{0} zona.ID_RED in ({1}) and", WhereT, UserInfo.idRed)
                    End If
                    If VarTerritorio.Var_Concesion <> "" AndAlso agrTerritorio <> "cnombre" Then
                        WhereT = String.Format("{0} concesion.idconcesion in ({1}) and", WhereT, VarTerritorio.Var_Concesion)
                        WhereT = String.Format("{0} concesion.EMPRESA in ('{1}') and", WhereT, EscaparSql(UserInfo.Red))
                        WhereT = String.Format("{0} concesion.ID_RED in ({1}) and", WhereT, UserInfo.idRed)
                    End If
                    If VarTerritorio.Var_PtosVenta <> "" AndAlso agrTerritorio <> "pnombre" Then
                        WhereT = String.Format("{0} puntos.idpv in ({1}) and", WhereT, VarTerritorio.Var_PtosVenta)
                        WhereT = String.Format("{0} puntos.EMPRESA in ('{1}') and", WhereT, EscaparSql(UserInfo.Red))
                        WhereT = String.Format("{0} puntos.ID_RED in ({1}) and", WhereT, UserInfo.idRed)
                    End If
                    ' Province is filtered by id only, without company or network conditions.
                    If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
                        WhereT = String.Format("{0} provincia.idprov in ({1}) and", WhereT, VarTerritorio.Var_Provincia)
                    End If

                    If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                        If VarTerritorio.Var_Provincia <> "" Then

                            VarTerritorio.Var_Provincia = Mid(VarTerritorio.Var_Provincia, 1, Len(VarTerritorio.Var_Provincia) - 1)
                            WhereT = WhereT & String.Format("{0} provincia.idprov in ({1}) and", VarConsultas.WhereT, VarTerritorio.Var_Provincia)
                        End If
                    End If

                    ' Municipality and postcode filter the red table, which is where those columns
                    ' come from.
                    If VarTerritorio.Var_Municipio <> "" AndAlso agrTerritorio <> "nmuni" Then
                        WhereT = String.Format("{0} red.nmuni in ({1}) and", WhereT, VarTerritorio.Var_Municipio)
                        WhereT = String.Format("{0} red.EMPRESA in ('{1}') and", WhereT, EscaparSql(UserInfo.Red))
                        WhereT = String.Format("{0} red.ID_RED in ({1}) and", WhereT, UserInfo.idRed)
                    End If
                    If VarTerritorio.Var_Cp <> "" AndAlso agrTerritorio <> "cpost" Then
                        WhereT = String.Format("{0} red.cpost in ({1}) and", WhereT, VarTerritorio.Var_Cp)
                        WhereT = String.Format("{0} red.EMPRESA in ('{1}') and", WhereT, EscaparSql(UserInfo.Red))
                        WhereT = String.Format("{0} red.ID_RED in ({1}) and", WhereT, UserInfo.idRed)
                    End If

                    ' With conditions present, removing the last four characters drops the final "
                    ' and". With none, the dangling word on FromT is cut instead: 6 characters
                    ' turn "... WHERE " into "... ", and 4 turn "...) AND " into "...) ".
                    If WhereT.Length <> 0 Then
                        WhereT = Mid(WhereT, 1, Len(WhereT) - 4)

                    Else

                        FromT = Mid(FromT, 1, Len(FromT) - If(FromT.EndsWith(" WHERE "), 6, 4))
                    End If

                    ' ELIMINAMS LAS TABLAS TEMPORALES
                    Dim in_Drop = " DROP TABLE #idr_idp_redes_7, #Arma_redes_7, #concesion_redes_7, #Provincia, #puntosventa_redes_7, #red_redes_7, #Region_Redes_7, #zona_redes_7 "

                    ' The batch makes the temporary copies, runs the SELECT DISTINCT INTO #tempT
                    ' with its joins and filters, then drops the copies. #tempT itself remains for
                    ' later statements in the same session. GroupT is still empty here.
                    SelectT = SelectT & FromT & WhereT & GroupT & in_Drop

                Else
                    ' antiguo
                    If VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" Then
                        ' The province-only path is used only when no municipality or postcode is
                        ' selected, all four cube definitions exist and none of them mentions
                        ' 'Municipio' or 'Cp'. Every other case jumps to the Normal label.
                        If VarCubo.VarCuboF IsNot Nothing AndAlso VarCubo.VarCuboH IsNot Nothing AndAlso VarCubo.VarCuboM IsNot Nothing AndAlso VarCubo.VarCuboV IsNot Nothing Then
                            If Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso
                            Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso
                            Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso
                            Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso
                            Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso
                            Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso
                            Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso
                            Not VarCubo.VarCuboV.Contains("'Cp'") Then

                                ' HABITAT is created as an empty varchar(25) and the population
                                ' columns as 0, which fixes the column types of #tempT before the
                                ' later update.
                                SelectT = "Select IdProv,Provincia as nprov,convert(varchar(25),'') AS HABITAT" & _
                                   ",0 as POB" & _
                                   ",0 as POB1" & _
                                   ",0 as POB2" & _
                                   ",0 as POB3" & _
                                   ",0 as POB4" & _
                                   ",0 as POB5 "
                                SelectT = SelectT & "into #tempT "
                                SelectT = SelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "

                                ' For the population cube outside the map view, the zeros are
                                ' replaced province by province with sums from the user's
                                ' territory table. Only rows with POB above 0 are counted, and
                                ' provinces with no such rows keep 0.
                                If is_CuboPoblacion() AndAlso Not isMapaDundas Then
                                    SelectT = SelectT & " UPDATE #tempT set HABITAT=NULL " & _
                                   ",POB=t.POB" & _
                                   ",POB1=t.POB1" & _
                                   ",POB2=t.POB2" & _
                                   ",POB3=t.POB3" & _
                                   ",POB4=t.POB4" & _
                                   ",POB5=t.POB5 " & _
                                   " from (select idprov,provincia,sum(pob) as pob,sum(pob1) as pob1,sum(pob2) as pob2" & _
                                   ",sum(pob3) as pob3,sum(pob4) as pob4,sum(pob5) as pob5 from " & UserInfo.tablaTerritorio & " where POB>0 group by idprov,provincia) t where  #tempT.idprov=t.idprov "
                                End If
                            Else
                                ' Labels ignore case, so this reaches Normal below.
                                GoTo normal
                            End If
                        Else
                            GoTo Normal
                        End If
                    Else
Normal:
                        ' Builds #tempT by joining the user's territory table to the provinces
                        ' allowed for that user, giving one row per territory row.
                        SelectT = "Select p.IdProv,p.Provincia as nprov,convert(varchar(25),'') AS HABITAT" & _
                                        ",0 as POB" & _
                                        ",0 as POB1" & _
                                        ",0 as POB2" & _
                                        ",0 as POB3" & _
                                        ",0 as POB4" & _
                                        ",0 as POB5 "

                        'ponemos las columnas Nmuni y cpost en el select solo en caso sea necesario
                        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                            ' NMUNI and CPOST are added only when the shared SelectM mentions them
                            ' in lower case.
                            SelectT = SelectT & ",terr.NMUNI,CPOST "
                        End If

                        SelectT = SelectT & " into #tempT "

                        SelectT = SelectT & _
                                     "from " & UserInfo.tablaTerritorio & " terr, " & _
                                    "administracionOnline.dbo.usrProvinciasOnline p " & _
                                    "where terr.idprov = p.idprov " & _
                                    "and IdUser='" & EscaparSql(UserInfo.IdUser) & "' " & _
                                    "and PassUser='" & EscaparSql(UserInfo.PassUser) & "' " & _
                                    "and Product='" & EscaparSql(UserInfo.Product) & "' " & _
                                    "and BbDd='" & EscaparSql(UserInfo.DataBase) & "' "
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Decodes base64 text into an image. Invalid base64, null input or unreadable image data raise
    ''' SystemException subclasses and make the function return Nothing. The MemoryStream is left
    ''' open because an image read with FromStream needs its stream for as long as the image lives.
    ''' </summary>
    Public Function Bytes2Image(ByVal str As String) As Image
        'No pongo un MsgBox por no sacar la ventana cada vez
        Try
            ' convert base-64 string  to array of bytes
            Dim arrImage As Byte() = Convert.FromBase64String(str)
            ' assign array to stream 
            Dim ms As New System.IO.MemoryStream(arrImage)
            ' now read image from stream
            Bytes2Image = Bitmap.FromStream(ms)
        Catch ex As SystemException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the logo scaled to a fixed 99 by 90 pixels, ignoring the aspect ratio. Returns
    ''' Nothing when bytes is Nothing or cannot be read as an image.
    ''' </summary>
    Public Function Bytes2Logo(ByVal bytes As Byte()) As Image
        If bytes Is Nothing Then Return Nothing

        Dim ms As New System.IO.MemoryStream(bytes)
        Dim Bitmap1 As System.Drawing.Bitmap = Nothing
        Dim Bitmap2 As System.Drawing.Bitmap = Nothing
        Try
            Dim MV As New Size(99, 90)

            Bitmap1 = New System.Drawing.Bitmap(ms)
            Bitmap2 = New System.Drawing.Bitmap(Bitmap1, MV)

        Catch ex As SystemException
            Return Nothing
        Finally
            ' The scaled copy no longer depends on Bitmap1, so Bitmap1 is disposed here; Finally
            ' also runs after the Return in Catch.
            If Bitmap1 IsNot Nothing Then Bitmap1.Dispose()
        End Try

        Return Bitmap2


    End Function

    ''' <summary>
    ''' Returns the last day of the date's month as yyyyMMdd. Jumping a month ahead and then to day
    ''' 1 makes the result independent of the day: 15 March becomes 15 April, then 1 April, and
    ''' minus one day gives 31 March.
    ''' </summary>
    Public Function FechaFinMes(ByVal Fecha As Date) As String
        Dim fechaAux As Date = Fecha
        fechaAux = DateAdd("m", 1, Fecha)
        fechaAux = DateSerial(Year(fechaAux), Month(fechaAux), 1)
        fechaAux = DateAdd("d", -1, fechaAux)
        Return Format(fechaAux, "yyyyMMdd")
    End Function

    ''' <summary>
    ''' Maps 1 to 12 onto Spanish month names; any other number returns an empty string.
    ''' </summary>
    Public Function GetMesName(ByVal numMes As Integer) As String
        Dim nombreMes As String = ""
        Select Case numMes
            Case 1
                nombreMes = "Enero"
            Case 2
                nombreMes = "Febrero"
            Case 3
                nombreMes = "Marzo"
            Case 4
                nombreMes = "Abril"
            Case 5
                nombreMes = "Mayo"
            Case 6
                nombreMes = "Junio"
            Case 7
                nombreMes = "Julio"
            Case 8
                nombreMes = "Agosto"
            Case 9
                nombreMes = "Septiembre"
            Case 10
                nombreMes = "Octubre"
            Case 11
                nombreMes = "Noviembre"
            Case 12
                nombreMes = "Diciembre"
        End Select
        Return nombreMes
    End Function

    ''' <summary>
    ''' Works as the inverse of GetMesName: exact Spanish month names map to 1 to 12, and anything
    ''' else maps to 0.
    ''' </summary>
    Public Function GetNumeroDesdeMes(ByVal Mes As String) As Integer
        Dim numeroMes As Integer = 0
        Select Case Mes
            Case "Enero"
                numeroMes = 1
            Case "Febrero"
                numeroMes = 2
            Case "Marzo"
                numeroMes = 3
            Case "Abril"
                numeroMes = 4
            Case "Mayo"
                numeroMes = 5
            Case "Junio"
                numeroMes = 6
            Case "Julio"
                numeroMes = 7
            Case "Agosto"
                numeroMes = 8
            Case "Septiembre"
                numeroMes = 9
            Case "Octubre"
                numeroMes = 10
            Case "Noviembre"
                numeroMes = 11
            Case "Diciembre"
                numeroMes = 12
        End Select
        Return numeroMes
    End Function

    ''' <summary>
    ''' Applies the current theme to direct child controls whose runtime type name matches the panel
    ''' type; nested controls are not visited. Palette is reached through late binding because ctrl
    ''' is typed Object.
    ''' </summary>
    Public Sub CargarTema(ByRef frm As Form)
        For Each ctrl As Object In frm.Controls
            If ctrl.GetType().ToString() = "Nevron.UI.WinForm.Controls.NUIPanel" Then
                ctrl.Palette.Scheme = UserInfo.TemaActual
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reselects in a list the registration types saved in the user's options. The list is
    ''' late-bound, so any control with UnselectAll, Items and SetSelected works. An error from
    ''' UnselectAll is ignored, and earlier selections then remain.
    ''' </summary>
    Public Sub seleccionarTipoMatriculaUsuario(ByRef Lst As Control)
        Dim lista As Object = Lst
        Dim ds As DataSet

        Try
            lista.UnselectAll()
        Catch ex As Exception
        End Try

        Dim consulta As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                                 " IdUser='" & EscaparSql(UserInfo.IdUser) & "' and " & _
                                 " PassUser='" & EscaparSql(UserInfo.PassUser) & "' and " & _
                                 " Product='" & EscaparSql(UserInfo.Product) & "' and " & _
                                 " BbDd='" & EscaparSql(UserInfo.DataBase) & "' and " & _
                                 " Tipo='TIPO MATRICULA'"
        ds = New DataSet
        ' MyReader returns the rows in a table named "Table", which is read below.
        ds = PELRAVEL_Base.WebDs.MyReader(consulta, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        ' When the user has no saved values, nothing gets selected.
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                ' Each saved VALOR selects every item whose text equals it, so duplicate items in
                ' the list are all selected.
                For j As Object = 0 To lista.Items.Count - 1
                    If lista.Items(j).ToString() = ds.Tables("Table").Rows(i)(0).ToString() Then
                        lista.SetSelected(j, True)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works like the registration-type version, but for the user's saved channels.
    ''' </summary>
    Public Sub seleccionarCanalesUsuario(ByRef Lst As Control)
        Dim lista As Object = Lst
        Dim ds As DataSet

        Try
            lista.UnselectAll()
        Catch ex As Exception
        End Try

        Dim consulta As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                                 " IdUser='" & EscaparSql(UserInfo.IdUser) & "' and " & _
                                 " PassUser='" & EscaparSql(UserInfo.PassUser) & "' and " & _
                                 " Product='" & EscaparSql(UserInfo.Product) & "' and " & _
                                 " BbDd='" & EscaparSql(UserInfo.DataBase) & "' and " & _
                                 " Tipo='CANALES'"
        ds = New DataSet
        ds = PELRAVEL_Base.WebDs.MyReader(consulta, True, "<WEBDS_KEY>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                For j As Object = 0 To lista.Items.Count - 1
                    If lista.Items(j).ToString() = ds.Tables("Table").Rows(i)(0).ToString() Then
                        lista.SetSelected(j, True)
                        ' Stops at the first matching item for each saved value, so only one of
                        ' any duplicate items is selected.
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a SQL string literal; for example, it's
    ''' becomes it''s. Nothing is returned unchanged, and concatenating it yields an empty string.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

End Module
