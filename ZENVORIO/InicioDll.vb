' Acts as a plug-in entry point: it receives a late-bound host object, turns each of its
' JSON-bearing members into the shared variables UserInfo, dateUser, nivelesRed and the Var*
' settings, and then opens the coverage form. Two helpers query the server through WebDs.MyReader.
' CargarEntorno fills the name, brand and access fields of UserInfo from the permissions table.
' GetDateUser reads the contract type and date ranges, then derives the reporting cut-off date
' stored in dateUser. GetDateUser builds the sales database name from UserInfo.nombreBbDd, which
' CargarEntorno sets, so the environment load has to run first.
Imports DevExpress.Utils
Imports PELRAVEL_Base
Imports NorraNix

''' <summary>
''' Implements IPlugIn through Name and usaDll; CargarEntorno and GetDateUser sit outside that
''' contract.
''' </summary>
Public Class InicioDll
    Implements PlugIn_Interfaces.IPlugIn

    Public ReadOnly Property Name As String Implements PlugIn_Interfaces.IPlugIn.Name
        Get
            Return "SIMMIX Desarrollo de Red VN"
        End Get
    End Property

    ''' <summary>
    ''' obj is typed Object, so each member access such as obj.UserInfo is resolved by late binding
    ''' at run time, and a missing member throws inside that block's Try. Each block converts the
    ''' member to its string form, deserializes it as JSON and TryCasts the result, so a result of
    ''' another type yields Nothing rather than an exception.
    ''' </summary>
    Public Sub usaDll(obj As Object) Implements PlugIn_Interfaces.IPlugIn.usaDll

        'Obtenemos la información del usuario
        Try

            ' Only the user-information step is fatal. If it fails, including when TryCast leaves
            ' UserInfo as Nothing and the next line then throws, the message is shown and End
            ' stops the whole application.
            UserInfo = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.UserInfo.ToString, GetType(UserInformation)), UserInformation)
            Declaraciones.fechaFinAñoMovil = UserInfo.fechaFinAñoMovil
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar la información de usuario", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End Try

        ' The remaining payloads are independent: a failure shows a message naming that payload
        ' and execution continues, so that variable keeps whatever value it held before this call.
        Try
            dateUser = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.dateUser.ToString, GetType(DataUser)), DataUser)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar dateUser", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            nivelesRed = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.nivelesRed.ToString, GetType(NivelesRed)), NivelesRed)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar nivelesRed", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarProducto = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarProducto.ToString, GetType(VariablesProducto)), VariablesProducto)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesProducto", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarTerritorio = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarTerritorio.ToString, GetType(VariablesTerritorio)), VariablesTerritorio)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesTerritorio", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarCanales = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarCanales.ToString, GetType(VariablesCanales)), VariablesCanales)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesCanales", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarCubo = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarCubo.ToString, GetType(VariablesCubo)), VariablesCubo)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesCubo", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarMapas = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarMapas.ToString, GetType(VariablesMapas)), VariablesMapas)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesMapas", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarConsultas = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarConsultas.ToString, GetType(VariablesConsulta)), VariablesConsulta)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesConsulta", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarCobertura = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarCobertura.ToString, GetType(VariablesCobertura)), VariablesCobertura)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesCobertura", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarEficiencia = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarEficiencia.ToString, GetType(VariablesEficiencia)), VariablesEficiencia)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar VariablesEficiencia", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            VarCompetencias = TryCast(JsonHelper.JsonConvertDeserializeObject(obj.VarCompetencias.ToString, GetType(TerritorioCompetencias)), TerritorioCompetencias)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al pasar TerritorioCompetencias", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        ' Runs only after every payload has been attempted, so each shared value set above is
        ' already in place when the form opens; Show is modeless and returns without waiting for
        ' the form to close.
        Try
            frmPassCoberturas.Show()
        Catch ex As System.Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al abrir Desarrollo de red", "Desarrollo Red VN", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares a value for a single-quoted SQL literal by doubling each apostrophe, so ab'c
    ''' becomes ab''c, which SQL reads back as ab'c.
    ''' </summary>
    Private Shared Function SqlTexto(valor As Object) As String
        Return Replace(Convert.ToString(valor), "'", "''")
    End Function

    ''' <summary>
    ''' Wraps a value in square brackets as a SQL Server identifier, doubling any closing bracket so
    ''' it cannot end the identifier early; for example X]Y becomes [X]]Y].
    ''' </summary>
    Private Shared Function SqlIdentificador(valor As Object) As String
        Return "[" & Replace(Convert.ToString(valor), "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Loads the user's display and brand data by joining the permissions table with the brand
    ''' table on the network type, filtered by four fields of UserInfo. Only the first returned row
    ''' is used, and when none match, UserInfo is left untouched.
    ''' </summary>
    Private Sub CargarEntorno()
        ' Lets pending UI messages be processed before the blocking server call below.
        Application.DoEvents()


        ' SELECT * also returns the permission columns read below, such as Nombre and
        ' accesoDesRed, alongside the joined brand columns aliased Red, CodMarca, NombreMarca and
        ' GeoRedesMarca. Because this is a left join, brand columns come back as DBNull when no
        ' brand row matches, and ToString then gives an empty string.
        Dim str = "Select *,GETDATE() as t, v.Empresa as Red, v.CodMarca, v.NombreMarca, v.GeoRedesMarca "
        str = str & "from administracionOnline.dbo.NewPermisos p left join Ventas_Codificacion_Marcas v "
        str = str & "ON v.eMPRESA = p.TIPOred  "
        str = str & String.Format("where p.iduser='{0}' and p.PassUser='{1}' and ", SqlTexto(UserInfo.IdUser), SqlTexto(UserInfo.PassUser))
        str = str & String.Format(" p.Product='{0}' and ", SqlTexto(UserInfo.Product))
        str = str & String.Format(" p.BbDd='{0}' ", SqlTexto(UserInfo.DataBase))

        Dim ds As New System.Data.DataSet
        ' The result table is requested under the name "Table", the same name indexed below.
        ds = WebDs.MyReader(str, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            With UserInfo
                .Nombre = ds.Tables("Table").Rows(0)("Nombre").ToString
                .Apellidos = ds.Tables("Table").Rows(0)("Apellidos").ToString
                .Empresa = ds.Tables("Table").Rows(0)("Empresa").ToString
                ' NombreMarcaVentas mirrors Empresa rather than reading a column of its own.
                .NombreMarcaVentas = .Empresa
                .codMarca = ds.Tables("Table").Rows(0)("CodMarca").ToString
                ' The sales database name is derived as "Ventas_" plus the brand code, so code 12
                ' gives Ventas_12; GetDateUser later queries that database.
                .nombreBbDd = "Ventas_" & ds.Tables("Table").Rows(0)("CodMarca").ToString
                .nombreMarca = ds.Tables("Table").Rows(0)("NombreMarca").ToString
                .nombreRed = ds.Tables("Table").Rows(0)("Red").ToString
                .nombreGeoRedes = ds.Tables("Table").Rows(0)("GeoRedesMarca").ToString
                ' These two flags take the raw cell values and rely on implicit conversion to the
                ' target properties, unlike the text fields above, which go through ToString.
                .AccesoDesRed = ds.Tables("Table").Rows(0)("accesoDesRed")
                .AccesoVentasSeleccion = ds.Tables("Table").Rows(0)("accesoVentasSeleccion")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills the contract type and the user's allowed periods from the server. When fechaAct is
    ''' given, it then derives the reporting cut-off date for that contract type into dateUser.
    ''' Passing tipoCont skips all database access and uses that contract type directly. An empty
    ''' fechaAct, or a contract type other than the four handled, leaves dateUser unchanged.
    ''' </summary>
    Sub GetDateUser(Optional ByVal fechaAct As String = "", Optional tipoCont As String = "")
        Dim tipoContr As String = ""
        Dim d As DateTime

        If tipoCont = "" Then
            Try
                ' bbddVentas is copied from nombreBbDd, which CargarEntorno builds, so without
                ' that earlier call the second query targets whatever name nombreBbDd already
                ' held.
                UserInfo.bbddVentas = UserInfo.nombreBbDd
                ' Two SELECT statements go as one batch. The first reads the user's contract and
                ' month range, and the second reads the brand's sales date range from the
                ' per-brand database; their rows are read below from tables Table and Table1.
                Dim s As String = "select * from administracionOnline.dbo.usrFechasOnline where IdUser='" & SqlTexto(UserInfo.IdUser) & "' and PassUser='" & SqlTexto(UserInfo.PassUser) & "' " _
                                  & " and Product='" & SqlTexto(UserInfo.Product) & "' and BbDd='" & SqlTexto(UserInfo.DataBase) & "' "
                s = s & "Select MARCA,FECHADESDE,FECHAHASTA,ULTIMAACTUALIZACION from " & SqlIdentificador(UserInfo.bbddVentas) & ".dbo.Marcas where Marca = '" & SqlTexto(UserInfo.MarcasVentas) & "' "
                Dim ds As New DataSet
                ds = WebDs.MyReader(s, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
                ' With no matching user row, tipoContr stays empty and the Select Case below
                ' matches no branch.
                If ds.Tables("Table").Rows.Count > 0 Then
                    tipoContr = ds.Tables("Table").Rows(0).Item("tipoContrato").ToString
                    UserInfo.tipoContrato = tipoContr
                    ' Convert.ToInt32 throws on DBNull, and the Catch below passes that exception
                    ' on to the caller.
                    UserInfo.AñoDesde = Convert.ToInt32(ds.Tables("Table").Rows(0).Item("anodesde"))
                    UserInfo.MesDesde = Convert.ToInt32(ds.Tables("Table").Rows(0).Item("mesdesde"))
                    UserInfo.AñoHasta = Convert.ToInt32(ds.Tables("Table").Rows(0).Item("anohasta"))
                    UserInfo.MesHasta = Convert.ToInt32(ds.Tables("Table").Rows(0).Item("meshasta"))
                End If

                If ds.Tables("Table1").Rows.Count > 0 Then
                    With UserInfo
                        ' Only the year and month of each sales boundary are kept; the day part is
                        ' dropped.
                        .VentasAñoDesde = Convert.ToDateTime(ds.Tables("Table1").Rows(0).Item("FECHADESDE")).Year
                        .VentasMesDesde = Convert.ToDateTime(ds.Tables("Table1").Rows(0).Item("FECHADESDE")).Month
                        .VentasAñoHasta = Convert.ToDateTime(ds.Tables("Table1").Rows(0).Item("FECHAHASTA")).Year
                        .VentasMesHasta = Convert.ToDateTime(ds.Tables("Table1").Rows(0).Item("FECHAHASTA")).Month
                    End With
                End If
            Catch ex As Exception
                ' Throw without an argument rethrows the same exception with its original stack
                ' trace, leaving database failures to the caller.
                Throw
            End Try
        Else
            tipoContr = tipoCont
        End If

        'Traçer fechas automaticamente
        If Not fechaAct.CompareTo("") = 0 Then
            d = fechaAct
            Select Case tipoContr
                ' Daily contracts use the given date as is. DateDataUserFormat2 holds the date as
                ' yyyyMMdd digits, so month 3 and day 7 end the string in 0307.
                Case "Diario"
                    dateUser.DateDataUser = fechaAct
                    dateUser.DateDataUserFormat = d
                    dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
                    dateUser.DescriptionDateDataUser = fechaAct

                Case "Semanal"
                    Dim strSql As String
                    ' The date is sent as unseparated yyyyMMdd text in the invariant culture, a
                    ' form SQL Server reads the same regardless of its language setting.
                    Dim fechaSql As String = d.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                    ' Sets Monday as the first weekday so that datepart(dw) counts Monday as 1;
                    ' this runs as its own call before the week query.
                    WebDs.MyReader("SET DATEFIRST 1", False, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
                    ' Moves back to the Monday of the given date's week and then subtracts one
                    ' more day, giving the preceding Sunday as the cut-off; the second column is
                    ' that day's week number minus one. For a Wednesday, datepart(dw) is 3,
                    ' dateadd goes back 2 days to Monday, and the -1 lands on the Sunday before.
                    ' The third column is not read.
                    strSql = "select dateadd(day,1-datepart(dw, '" & fechaSql & "'), '" & fechaSql & "')-1 " & _
                             ",datename(wk,dateadd(day,1-datepart(dw, '" & fechaSql & "'), '" & fechaSql & "')-1)-1,datename(WEEKDAY,'" & fechaSql & "')"
                    Dim ds As DataSet = New DataSet()
                    ds = WebDs.MyReader(strSql, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase)
                    If ds.Tables("Table").Rows.Count > 0 Then
                        Dim dia As Date = Convert.ToDateTime(ds.Tables("Table").Rows(0)(0))
                        dateUser.DayDateDataUser = dia.Day.ToString
                        dateUser.MonthDateDataUser = dia.Month.ToString
                        dateUser.YearDateDataUser = dia.Year.ToString
                        ' Rebuilds the date as yyyy-MM-dd text from its parts and parses it back
                        ' into DateDataUserFormat, so the text, Date and digit fields agree.
                        dateUser.DateDataUser = $"{dateUser.YearDateDataUser}-{(Long.Parse(dateUser.MonthDateDataUser)).ToString("00")}-{(Long.Parse(dateUser.DayDateDataUser)).ToString("00")}"
                        dateUser.DescriptionDateDataUser = $"{dateUser.DateDataUser} (Semana {ds.Tables("Table").Rows(0)(1)})"
                        dateUser.DateDataUserFormat = Convert.ToDateTime(dateUser.DateDataUser)
                        dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
                    End If

                Case "Quincenal"
                    ' For half-month contracts from day 15 on, the cut-off is the whole current
                    ' month when d is its last day, and otherwise the 15th of the current month.
                    ' Before day 15, the cut-off is the last day of the previous month.
                    If d.Day >= 15 Then
                        If d.Day = Convert.ToInt32(GetLastDayMes(d.Month.ToString, d.Year.ToString)) Then
                            dateUser.DayDateDataUser = d.Day.ToString
                            dateUser.MonthDateDataUser = d.Month.ToString
                            dateUser.YearDateDataUser = d.Year.ToString
                            dateUser.DateDataUser = $"{dateUser.YearDateDataUser}-{(Long.Parse(dateUser.MonthDateDataUser)).ToString("00")}-{(Long.Parse(dateUser.DayDateDataUser)).ToString("00")}"
                            dateUser.DescriptionDateDataUser = $"Mes completo ({MesDesdeNumero(Convert.ToInt32(dateUser.MonthDateDataUser))} {dateUser.YearDateDataUser})"
                        Else
                            dateUser.DayDateDataUser = "15"
                            dateUser.MonthDateDataUser = d.Month.ToString
                            dateUser.YearDateDataUser = d.Year.ToString
                            dateUser.DateDataUser = $"{dateUser.YearDateDataUser}-{(Long.Parse(dateUser.MonthDateDataUser)).ToString("00")}-15"
                            dateUser.DescriptionDateDataUser = $"1ª Quincena ({MesDesdeNumero(Convert.ToInt32(dateUser.MonthDateDataUser))} {dateUser.YearDateDataUser})"
                        End If
                    Else
                        ' In this branch MonthDateDataUser holds the month name from
                        ' MesDesdeNumero rather than its number, so NumeroDesdeMes turns it back
                        ' into a number when the date text is built. In the day-15 branch above,
                        ' it holds the number.
                        If d.Month = 1 Then
                            dateUser.DayDateDataUser = GetLastDayMes(1)
                            dateUser.MonthDateDataUser = (MesDesdeNumero(12))
                        Else
                            dateUser.DayDateDataUser = GetLastDayMes((d.Month - 1).ToString, d.Year.ToString)
                            dateUser.MonthDateDataUser = (MesDesdeNumero(d.Month - 1))
                        End If
                        dateUser.YearDateDataUser = d.Year.ToString
                        ' January rolls back to December of the previous year, so day 10 of month
                        ' 1 yields month 12 of the year before.
                        If d.Month = 1 Then
                            dateUser.YearDateDataUser = (d.Year - 1).ToString
                        End If
                        dateUser.DateDataUser = $"{dateUser.YearDateDataUser}-{(Long.Parse(NumeroDesdeMes(dateUser.MonthDateDataUser).ToString)).ToString("00")}-{(Long.Parse(dateUser.DayDateDataUser)).ToString("00")}"
                        dateUser.DescriptionDateDataUser = $"Mes completo ({dateUser.MonthDateDataUser} {dateUser.YearDateDataUser})"
                    End If
                    ' Every half-month branch ends by parsing DateDataUser back into a Date and
                    ' formatting it as yyyyMMdd.
                    dateUser.DateDataUserFormat = Convert.ToDateTime(dateUser.DateDataUser)
                    dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
                ' For monthly contracts, a d on the last day of its month counts as a complete
                ' month and is used as is. Otherwise the cut-off is the last day of the previous
                ' month.
                Case "Mensual"
                    If d.Day = Convert.ToInt32(GetLastDayMes(d.Month.ToString, d.Year.ToString)) Then
                        dateUser.DayDateDataUser = d.Day.ToString
                        dateUser.MonthDateDataUser = MesDesdeNumero(d.Month)
                        dateUser.YearDateDataUser = d.Year.ToString
                        dateUser.DateDataUser = $"{dateUser.YearDateDataUser}-{(Long.Parse(NumeroDesdeMes(dateUser.MonthDateDataUser).ToString)).ToString("00")}-{(Long.Parse(dateUser.DayDateDataUser)).ToString("00")}"
                        dateUser.DescriptionDateDataUser = $"Mes completo ({dateUser.MonthDateDataUser} {dateUser.YearDateDataUser})"
                    Else
                        ' Day 20 of month 3 gives the last day of month 2 in the same year, while
                        ' day 20 of month 1 gives month 12 of the previous year.
                        If d.Month = 1 Then
                            dateUser.YearDateDataUser = (d.Year - 1).ToString
                            dateUser.MonthDateDataUser = MesDesdeNumero(12)
                        Else
                            dateUser.MonthDateDataUser = MesDesdeNumero(Convert.ToInt32(d.Month - 1))
                            dateUser.YearDateDataUser = d.Year.ToString
                        End If
                        dateUser.DayDateDataUser = GetLastDayMes(NumeroDesdeMes(dateUser.MonthDateDataUser).ToString, dateUser.YearDateDataUser)
                        dateUser.DateDataUser = $"{dateUser.YearDateDataUser}-{Convert.ToInt64(NumeroDesdeMes(dateUser.MonthDateDataUser)).ToString("00")}-{Convert.ToInt64(dateUser.DayDateDataUser).ToString("00")}"
                        dateUser.DescriptionDateDataUser = $"Mes completo ({dateUser.MonthDateDataUser} {dateUser.YearDateDataUser})"
                    End If
                    dateUser.DateDataUserFormat = Convert.ToDateTime(dateUser.DateDataUser)
                    dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
            End Select
        End If
    End Sub

End Class
