Imports System.Net

Partial Module Funciones
    Public Function is_Not_Geografia_SIN_Provincia() As Boolean
        Dim bln As Boolean = True
        ' InStr returns 0 both when there is no match and when the searched string is empty or
        ' Nothing, so an unset cube axis never changes the result. Each name is wrapped in single
        ' quotes, so a level such as 'Cp' is matched as a quoted name rather than as a fragment of
        ' a longer name. None of the checks stops early, so all 24 run even after one has matched.
        If InStr(1, VarCubo.VarCuboV, "'Región'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Región'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Región'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Zona'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Zona'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Zona'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Concesión'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Concesión'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Concesión'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then bln = False
        If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then bln = False
        Return bln
    End Function
    ''' <summary>
    ''' Queries the brand-groups table for rows matching the user id, password, product and database
    ''' held in UserInfo. Returns True when at least one row comes back.
    ''' </summary>
    Public Function is_GrupoMarcas(ByVal str As String) As Boolean
        Dim bln As Boolean = False
        ' Every UserInfo value has its single quotes doubled so that it stays inside its quoted
        ' SQL literal.
        Dim strSql As String = "SELECT * FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"
        ' str is appended as is, with no surrounding quotes, so the caller must pass an already
        ' quoted literal such as 'GRUPO1'. An empty str drops the group filter, and the function
        ' then answers whether the user has any group at all.
        If str <> "" Then strSql = strSql & " and NOMBREGRUPO=" & str
        Dim ds As New DataSet()
        ' The rows are read back from the table named "Table", which is the same name passed to
        ' the reader call here.
        ds = PELRAVEL_Base.WebDs.MyReader(strSql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then bln = True
        Return bln
    End Function
    ''' <summary>
    ''' Writes the session fields of UserInfo to the VB per-user settings store, under application
    ''' SIMMIX and section USUARIO, so that LeerDatosRegistro can restore them on a later start.
    ''' Boolean and integer fields are written with ToString, giving "True"/"False" and decimal text
    ''' that CBool and Convert.ToInt32 can parse back. idSeg and the USUARIO_NIVELES_RED section are
    ''' read by LeerDatosRegistro but are not written here.
    ''' </summary>
    Public Sub GuardarDatosUsuarioRegistro()
        With UserInfo
            SaveSetting("SIMMIX", "USUARIO", "IdUser", .IdUser)
            SaveSetting("SIMMIX", "USUARIO", "PassUser", .PassUser)
            SaveSetting("SIMMIX", "USUARIO", "Product", .Product)
            SaveSetting("SIMMIX", "USUARIO", "Segm", .Segm)
            SaveSetting("SIMMIX", "USUARIO", "DataBase", .DataBase)
            SaveSetting("SIMMIX", "USUARIO", "IdUnico", .IdUnico)
            SaveSetting("SIMMIX", "USUARIO", "Red", .Red)
            SaveSetting("SIMMIX", "USUARIO", "idRed", .idRed)
            ' When read back, PuntosVenta is decided by comparing the stored text with "0", not by
            ' CBool.
            SaveSetting("SIMMIX", "USUARIO", "PuntosVenta", .PuntosVenta.ToString)
            ' VB compares a String with Nothing as if Nothing were "". An empty or unset
            ' GruposMarcas is therefore skipped, and any value stored earlier stays in place
            ' instead of being cleared.
            If .GruposMarcas <> Nothing Then SaveSetting("SIMMIX", "USUARIO", "GruposMarcas", .GruposMarcas)
            SaveSetting("SIMMIX", "USUARIO", "empresasCompetencia", .empresasCompetencia)
            SaveSetting("SIMMIX", "USUARIO", "mapasMappoint", .mapasMappoint.ToString)
            SaveSetting("SIMMIX", "USUARIO", "AdminRed", .AdminRed.ToString)
            SaveSetting("SIMMIX", "USUARIO", "AccesoDesRed", .AccesoDesRed.ToString)
            SaveSetting("SIMMIX", "USUARIO", "TerritoryKey", .TerritoryKey)
            SaveSetting("SIMMIX", "USUARIO", "Tema", .Tema)
            SaveSetting("SIMMIX", "USUARIO", "MaxReg", .MaxReg.ToString)
            SaveSetting("SIMMIX", "USUARIO", "desgloseProvincial", .desgloseProvincial.ToString)
            SaveSetting("SIMMIX", "USUARIO", "desgloseMuniCp", .desgloseMuniCp.ToString)
            SaveSetting("SIMMIX", "USUARIO", "mapasProvincia", .mapasProvincia.ToString)
            SaveSetting("SIMMIX", "USUARIO", "EfficiencyKey", .EfficiencyKey)
            SaveSetting("SIMMIX", "USUARIO", "PriceKey", .PriceKey)
            SaveSetting("SIMMIX", "USUARIO", "LevelDataKey", .LevelDataKey)
        End With
    End Sub
    ''' <summary>
    ''' Saves the report options, the sales year and month range, the brand list and the access time
    ''' under application Simmix_COBERTURAS, sections INFORMES and VENTAS. It also copies the
    ''' module-level rolling-year end value and the two dateUser strings into VENTAS.
    ''' LeerDatosCoberturas reads all of these keys back except MarcasVentas.
    ''' </summary>
    Public Sub GuardarDatosRegistroCoberturas()
        With UserInfo
            SaveSetting("Simmix_COBERTURAS", "INFORMES", "OpenCloseReport", .OpenCloseReport.ToString)
            SaveSetting("Simmix_COBERTURAS", "INFORMES", "Graficos", .Graficos.ToString)
            SaveSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcel", .ExpExcel.ToString)
            SaveSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcelSinFormato", .ExpExcelSinFormato.ToString)
            SaveSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcelPestañas", .ExpExcelPestañas.ToString)
            SaveSetting("Simmix_COBERTURAS", "INFORMES", "Email", .Email.ToString)
            SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasAñoDesde", .VentasAñoDesde.ToString)
            SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasAñoHasta", .VentasAñoHasta.ToString)
            SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasMesDesde", .VentasMesDesde.ToString)
            SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasMesHasta", .VentasMesHasta.ToString)
            SaveSetting("Simmix_COBERTURAS", "VENTAS", "MarcasVentas", .MarcasVentas)
            SaveSetting("Simmix_COBERTURAS", "VENTAS", "AccessDateTime", .AccessDateTime)
        End With
        ' These three values live outside UserInfo, so they are written after the With block.
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "fechaFinAñoMovil", fechaFinAñoMovil)
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "DateDataUserFormat2", dateUser.DateDataUserFormat2)
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "DescriptionDateDataUser", dateUser.DescriptionDateDataUser)
    End Sub
    ''' <summary>
    ''' Blanks the loading flag and the cube, product, territory and map selection keys of
    ''' application Simmix_MAP by writing empty strings. The keys themselves stay in the store with
    ''' empty values.
    ''' </summary>
    Public Sub BorrarDatosRegistroMapas()
        SaveSetting("Simmix_MAP", "CARGA", "cargando", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varCubo", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Mercado", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Segm", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varProd_SubSegm", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Marca", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varTerr_Region", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Zona", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varProd_Conces", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_Mercado", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_Segm", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_SubSegm", "")
        SaveSetting("Simmix_MAP", "VARIABLES", "varMapas_Marca", "")
    End Sub
    ''' <summary>
    ''' Writes an empty string to every key that GuardarDatosRegistroCoberturas saves, including the
    ''' three date keys. Because the keys remain present with empty values, a later
    ''' LeerDatosCoberturas reaches CBool("") on its first field. That call throws, and the method
    ''' shows its error message instead of loading anything.
    ''' </summary>
    Public Sub BorrarDatosRegistroCoberturas()
        SaveSetting("Simmix_COBERTURAS", "INFORMES", "OpenCloseReport", "")
        SaveSetting("Simmix_COBERTURAS", "INFORMES", "Graficos", "")
        SaveSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcel", "")
        SaveSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcelSinFormato", "")
        SaveSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcelPestañas", "")
        SaveSetting("Simmix_COBERTURAS", "INFORMES", "Email", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasAñoDesde", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasAñoHasta", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasMesDesde", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "VentasMesHasta", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "MarcasVentas", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "AccessDateTime", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "fechaFinAñoMovil", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "DateDataUserFormat2", "")
        SaveSetting("Simmix_COBERTURAS", "VENTAS", "DescriptionDateDataUser", "")
    End Sub
    ''' <summary>
    ''' Fills the shared UserInfo from the SIMMIX keys and returns it. If any read or conversion
    ''' throws, it shows a message and returns Nothing. Fields assigned before the failing line keep
    ''' their new values in UserInfo even then, so callers must check the return for Nothing rather
    ''' than rely on UserInfo.
    ''' </summary>
    Public Function LeerDatosRegistro() As UserInformation
        Try
            ' ServicePointManager settings apply to the whole process, so this affects every later
            ' HTTP request, not only those made on behalf of this user.
            ServicePointManager.Expect100Continue = False  'Evitar 417 Expectation Failed
            With UserInfo
                ' GetSetting without a default returns an empty string for a missing key, so these
                ' string fields get "" rather than Nothing from a fresh store.
                .IdUser = GetSetting("SIMMIX", "USUARIO", "IdUser")
                .PassUser = GetSetting("SIMMIX", "USUARIO", "PassUser")
                .Product = GetSetting("SIMMIX", "USUARIO", "Product")
                .DataBase = GetSetting("SIMMIX", "USUARIO", "DataBase")
                .Segm = GetSetting("SIMMIX", "USUARIO", "Segm")
                .IdUnico = GetSetting("SIMMIX", "USUARIO", "IdUnico")
                .Red = GetSetting("SIMMIX", "USUARIO", "Red")
                .idRed = GetSetting("SIMMIX", "USUARIO", "idRed")
                .idSeg = GetSetting("SIMMIX", "USUARIO", "idSeg")
                ' A missing key defaults to "0" and yields False. This field is decided by
                ' comparing text with "0", not by parsing it with CBool.
                If GetSetting("SIMMIX", "USUARIO", "PuntosVenta", "0") = "0" Then .PuntosVenta = False Else .PuntosVenta = True
                ' CBool("") throws InvalidCastException. A missing mapasMappoint, AdminRed,
                ' desgloseProvincial, desgloseMuniCp or mapasProvincia key therefore sends control
                ' to the Catch. Of the CBool fields, only AccesoDesRed has a parsable default,
                ' "True".
                .mapasMappoint = CBool(GetSetting("SIMMIX", "USUARIO", "mapasMappoint", ""))
                .AdminRed = CBool(GetSetting("SIMMIX", "USUARIO", "AdminRed", ""))
                .AccesoDesRed = CBool(GetSetting("SIMMIX", "USUARIO", "AccesoDesRed", "True"))
                .TerritoryKey = GetSetting("SIMMIX", "USUARIO", "TerritoryKey", "")
                .Tema = GetSetting("SIMMIX", "USUARIO", "Tema", "")
                ' Convert.ToInt32("") throws FormatException, so MaxReg must already have been
                ' saved. A stored "250" becomes 250.
                .MaxReg = Convert.ToInt32(GetSetting("SIMMIX", "USUARIO", "MaxReg", ""))
                .desgloseProvincial = CBool(GetSetting("SIMMIX", "USUARIO", "desgloseProvincial", ""))
                .desgloseMuniCp = CBool(GetSetting("SIMMIX", "USUARIO", "desgloseMuniCp", ""))
                .mapasProvincia = CBool(GetSetting("SIMMIX", "USUARIO", "mapasProvincia", ""))
                .EfficiencyKey = GetSetting("SIMMIX", "USUARIO", "EfficiencyKey", "")
                .PriceKey = GetSetting("SIMMIX", "USUARIO", "PriceKey", "")
                .LevelDataKey = GetSetting("SIMMIX", "USUARIO", "LevelDataKey", "")
                ' The network level names, ids and codes come from a separate USUARIO_NIVELES_RED
                ' section. They are plain strings with an empty default, so a missing level never
                ' throws.
                .nivelesRed.Nivel1 = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel1", "")
                .nivelesRed.Nivel1_Id = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel1_Id", "")
                .nivelesRed.Nivel2 = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel2", "")
                .nivelesRed.Nivel2_Id = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel2_Id", "")
                .nivelesRed.Nivel3 = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel3", "")
                .nivelesRed.Nivel3_Id = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel3_Id", "")
                .nivelesRed.Nivel3_Cod = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel3_Cod", "")
                .nivelesRed.Nivel4 = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel4", "")
                .nivelesRed.Nivel4_Id = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel4_Id", "")
                .nivelesRed.Nivel4_Cod = GetSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel4_Cod", "")
            End With
        Catch ex As Exception
            MsgBox(String.Format("Error al leer datos del registro.{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Information, "Simmix")
            Return Nothing
        End Try
        Return UserInfo
    End Function
    ''' <summary>
    ''' Loads the report options, the sales range, the access time and the module-level date values
    ''' from Simmix_COBERTURAS. Unlike LeerDatosRegistro, it has no return value. On failure the
    ''' caller gets only the message box, and UserInfo is left updated up to the field that threw.
    ''' </summary>
    Public Sub LeerDatosCoberturas()
        Try
            With UserInfo
                ' Each flag passes through CBool, so an empty or missing key throws and stops the
                ' load at this field.
                .OpenCloseReport = CBool(GetSetting("Simmix_COBERTURAS", "INFORMES", "OpenCloseReport", ""))
                .Graficos = CBool(GetSetting("Simmix_COBERTURAS", "INFORMES", "Graficos", ""))
                .ExpExcel = CBool(GetSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcel", ""))
                .ExpExcelSinFormato = CBool(GetSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcelSinFormato", ""))
                .ExpExcelPestañas = CBool(GetSetting("Simmix_COBERTURAS", "INFORMES", "ExpExcelPestañas", ""))
                .Email = CBool(GetSetting("Simmix_COBERTURAS", "INFORMES", "Email", ""))
                ' No default is given, so a missing or blanked key returns "" and Convert.ToInt32
                ' throws. A stored "3" becomes 3.
                .VentasAñoDesde = Convert.ToInt32(GetSetting("Simmix_COBERTURAS", "VENTAS", "VentasAñoDesde"))
                .VentasAñoHasta = Convert.ToInt32(GetSetting("Simmix_COBERTURAS", "VENTAS", "VentasAñoHasta"))
                .VentasMesDesde = Convert.ToInt32(GetSetting("Simmix_COBERTURAS", "VENTAS", "VentasMesDesde"))
                .VentasMesHasta = Convert.ToInt32(GetSetting("Simmix_COBERTURAS", "VENTAS", "VentasMesHasta"))
                .AccessDateTime = GetSetting("Simmix_COBERTURAS", "VENTAS", "AccessDateTime")
            End With
            ' These module-level values sit outside UserInfo and are restored after the With
            ' block, in the same order they were saved.
            fechaFinAñoMovil = GetSetting("Simmix_COBERTURAS", "VENTAS", "fechaFinAñoMovil")
            dateUser.DateDataUserFormat2 = GetSetting("Simmix_COBERTURAS", "VENTAS", "DateDataUserFormat2")
            dateUser.DescriptionDateDataUser = GetSetting("Simmix_COBERTURAS", "VENTAS", "DescriptionDateDataUser")
        Catch ex As Exception
            MsgBox(String.Format("Error al leer datos del registro.{0}{1}", vbCrLf, ex.Message), MsgBoxStyle.Information, "Simmix")
        End Try
    End Sub
    ''' <summary>
    ''' Maps a month number to its Spanish name. Any value outside 1 to 12, such as 0 or 13, falls
    ''' through every Case and returns the empty string.
    ''' </summary>
    Public Function MesDesdeNumero(ByVal NumeroMes As Integer) As String
        Dim strMes As String = ""
        Select Case NumeroMes
            Case 1
                strMes = "Enero"
            Case 2
                strMes = "Febrero"
            Case 3
                strMes = "Marzo"
            Case 4
                strMes = "Abril"
            Case 5
                strMes = "Mayo"
            Case 6
                strMes = "Junio"
            Case 7
                strMes = "Julio"
            Case 8
                strMes = "Agosto"
            Case 9
                strMes = "Septiembre"
            Case 10
                strMes = "Octubre"
            Case 11
                strMes = "Noviembre"
            Case 12
                strMes = "Diciembre"
        End Select
        Return strMes
    End Function
    ''' <summary>
    ''' Inverse of MesDesdeNumero: it matches a full Spanish month name and returns its number, so
    ''' NumeroDesdeMes(MesDesdeNumero(7)) gives 7. Any other text, including an empty string,
    ''' returns 0.
    ''' </summary>
    Public Function NumeroDesdeMes(ByVal Mes As String) As Integer
        Dim NumeroMes As Integer = 0
        Select Case Mes
            Case "Enero"
                NumeroMes = 1
            Case "Febrero"
                NumeroMes = 2
            Case "Marzo"
                NumeroMes = 3
            Case "Abril"
                NumeroMes = 4
            Case "Mayo"
                NumeroMes = 5
            Case "Junio"
                NumeroMes = 6
            Case "Julio"
                NumeroMes = 7
            Case "Agosto"
                NumeroMes = 8
            Case "Septiembre"
                NumeroMes = 9
            Case "Octubre"
                NumeroMes = 10
            Case "Noviembre"
                NumeroMes = 11
            Case "Diciembre"
                NumeroMes = 12
        End Select
        Return NumeroMes
    End Function
End Module
