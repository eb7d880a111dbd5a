' Runs the startup sequence once a database has been chosen. It hides the form behind a splash
' screen and makes sure the per-product working folders under Documents exist. It then registers
' or validates this PC's key row in the administracionOnline database, and stops with a message
' when access is missing or denied. After access is confirmed it loads network, territory,
' segmentation, permission, level, segment, option, update-date, park and forecast data into the
' shared UserInfo and dateUser objects, calling the form's other loaders along the way. Every
' early Exit Sub still passes through the outer Finally, which closes the splash and shows the
' form again.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Math
Imports SIMMIX.Declaraciones
Imports SIMMIX.PELRAVEL_Base
Imports DevExpress.Utils.Frames
Imports System.Net.Mail
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports DevExpress.Spreadsheet
Imports DevExpress.CodeParser
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars.Controls
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Commands
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraSplashScreen
Imports System.Data.SqlClient.SqlConnection
Imports SIMMIX.NorraNix.UserInformation
Imports DevExpress.Charts.Model
Imports NorraNix
Imports APP_Launcher

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Doubles each apostrophe so a value can sit inside a single-quoted SQL literal, for example
    ''' a'b becomes a''b. Nothing returns an empty string, and any other object is first turned into
    ''' text with ToString.
    ''' </summary>
    Private Shared Function EscaparSql(valor As Object) As String
        If valor Is Nothing Then Return ""
        Return valor.ToString().Replace("'", "''")
    End Function

    ''' <summary>
    ''' Loads everything the session needs for database DdBb. The order of steps matters: IdUnico is
    ''' built before the key row is written, UserInfo.Empresa must be set before the level, segment
    ''' and option queries, and MarcaUsuario must be set before the park query. Every SQL statement
    ''' is assembled as text and sent through WebDs.MyReader, and the single CustomersSet variable
    ''' is replaced by the result of each step in turn.
    ''' </summary>
    Private Sub IniciarAplicacion(DdBb As String)
        ' i counts completed progress steps out of final. porc is the percentage, so i = 1 gives
        ' 100 / 18 ≈ 5.56 and i = 9 gives exactly 50.
        Dim i As Integer = 1
        Dim final As Integer = 18
        Dim porc As Double = (i * 100) / final
        ' This blank form is never shown here. It is only handed to ComprobarDatosUsuario and
        ' CargarEntorno.
        Dim Faux As New DevExpress.XtraEditors.XtraForm
        Try
            Try
                ' The form stays hidden while the splash screen reports progress. The outer
                ' Finally makes it visible again on every path out of this method.
                Me.Visible = False
                startProgressChart.mostrarSplashScreen(Me)
                ' The trailing backslash is required because the subfolder names below are
                ' appended straight onto Path. The result is Documents\PELRAVEL\SIMMIX\<Product>\.
                Path = String.Format("{0}\PELRAVEL\SIMMIX\{1}\", My.Computer.FileSystem.SpecialDirectories.MyDocuments, UserInfo.Product)
                ' PathTemp is reused for each subfolder in turn, and each folder is created only
                ' if it is missing. Because CreateDirectory also creates missing parents, the
                ' first call can create the whole Documents-based tree.
                PathTemp = Path & "Consultas\"
                If Not My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                    My.Computer.FileSystem.CreateDirectory(PathTemp)
                End If
                PathTemp = Path & "Segmentaciones\"
                If Not My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                    My.Computer.FileSystem.CreateDirectory(PathTemp)
                End If
                PathTemp = Path & "Redes\"
                If Not My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                    My.Computer.FileSystem.CreateDirectory(PathTemp)
                End If
                PathTemp = Path & "temp\"
                If Not My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                    My.Computer.FileSystem.CreateDirectory(PathTemp)
                End If
            Catch ex As Exception
                ' A folder failure only closes the splash and warns the user. Execution then
                ' carries on with the login steps, so later code that writes to these folders may
                ' still fail.
                SplashScreenManager.CloseForm()
                XtraMessageBox.Show(String.Format("Error al intentar crear los directorios.{0}{1}", vbCrLf, ex.Message), "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' DataBase must be assigned before IdUnico because IdUnico embeds it. For example,
            ' Product P, DataBase D, user u and password p give "P-D-u-p".
            UserInfo.DataBase = DdBb
            UserInfo.IdUnico = String.Format("{0}-{1}-{2}-{3}", UserInfo.Product, UserInfo.DataBase, UserInfo.IdUser, UserInfo.PassUser)
            ' This first lookup looks for a key row that was prepared for this user, product and
            ' database but not yet bound to any PC, which is marked by IDUNICO = 'PENDIENTE'.
            Dim MySeleccion = String.Format("Select * from administracionOnline.dbo.usrkeysOnline where iduser='{0}' and passuser='{1}' and Product='{2}' and BbDd='{3}' and IDUNICO='PENDIENTE'", EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
            Dim CustomersSet As New DataSet
            porc = (i * 100) / final
            startProgressChart.cambiarSubTitleSplashScreen("Cargando Usuario...")
            ' The second MyReader argument is True on every SELECT whose result is read here and
            ' False on every write whose result is ignored. The fourth argument names the table
            ' that the code then reads from the returned DataSet.
            CustomersSet = WebDs.MyReader(MySeleccion, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If CustomersSet.Tables("Table").Rows.Count > 0 Then
                ' This claims the pending row. It stores this PC's seeds, the composed IdUnico,
                ' the PC id and the server time, so the later lookup by idpc finds it.
                Dim insert = String.Format("update administracionOnline.dbo.usrkeysOnline set keyseed='{0}', keyneed='{1}', idunico='{2}', idpc='{3}', fechaAlta=getdate()  WHERE idunico='PENDIENTE' and iduser='{4}'  and passuser='{5}' and Product='{6}' and BbDd='{7}'", EscaparSql(UserInfo.KeySeed), EscaparSql(UserInfo.KeyNeed), EscaparSql(UserInfo.IdUnico), EscaparSql(UserInfo.IdPc), EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
                porc = (i * 100) / final
                i = i + 1
                WebDs.MyReader(insert, False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            Else
                ' With no pending row, the code checks whether this PC already has a row for the
                ' same user, password, product and database.
                MySeleccion = String.Format("Select * from administracionOnline.dbo.usrkeysOnline where iduser='{0}'  and passuser='{1}' and Product='{2}' and BbDd='{3}' and idPC='{4}'", EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase), EscaparSql(UserInfo.IdPc))
                CustomersSet.Tables.Clear()
                porc = (i * 100) / final
                i = i + 1
                CustomersSet = WebDs.MyReader(MySeleccion, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                If CustomersSet.Tables("Table").Rows.Count = 0 Then
                    ' If this PC has no row, one is inserted with Access set to 'true'. The values
                    ' are positional, so they must match the column order of usrkeysOnline
                    ' exactly; one column gets an empty string and the server time comes from
                    ' getdate().
                    WebDs.MyReader(
                    String.Format("insert into administracionOnline.dbo.usrkeysOnline values ('{0}','{1}','{2}','{3}','{4}','{5}','{6}','true',getdate(),'','{7}')",
                                                  EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase), EscaparSql(UserInfo.IdUnico), EscaparSql(UserInfo.KeySeed), EscaparSql(UserInfo.KeyNeed), EscaparSql(UserInfo.IdPc)), False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                End If
            End If
            ' Whichever branch ran above, the row is read again by PC. From here on, access
            ' decisions come only from this fresh read.
            MySeleccion = String.Format("Select * from administracionOnline.dbo.usrkeysOnline where idpc='{0}'  and iduser='{1}'  and passuser='{2}' and  Product='{3}' and  BbDd='{4}'", EscaparSql(UserInfo.IdPc), EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
            CustomersSet.Tables.Clear()
            porc = (i * 100) / final
            i = i + 1
            CustomersSet = WebDs.MyReader(MySeleccion, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            If CustomersSet.Tables("Table").Rows.Count > 0 Then
                ' The comparison ignores case. A null or empty Access value becomes an empty
                ' string, so it counts as denied, just like any value other than true.
                If CustomersSet.Tables("Table").Rows(0)("Access").ToString.ToUpper <> "TRUE" Then
                    ' Denied attempts are recorded in no_accesosOnlineNew with the user, product,
                    ' database, IdUnico, seed and server time before the user is told.
                    WebDs.MyReader(
                        String.Format("Insert into administracionOnline.dbo.no_accesosOnlineNew values('{0}','{1}','{2}','{3}','{4}','{5}',getdate())",
                                        EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase), EscaparSql(UserInfo.IdUnico), EscaparSql(UserInfo.KeySeed)) _
                        , False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                    ' GenerarClaves runs before the activation button is shown, on both the denied
                    ' path and the missing-row path, so the activation flow starts from freshly
                    ' generated keys.
                    GenerarClaves()
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("No tiene acceso al SIMMIX." & vbCrLf & "Póngase en contacto con PELRAVEL.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    NavBtnActivación.Visible = True
                    NavBtnActivación.Enabled = True
                    ' Exit Sub inside the Try still runs the outer Finally, which closes the
                    ' splash and shows the form again with the activation button enabled.
                    Exit Sub
                End If
                ' On every permitted login, the stored keyseed and keyneed for this PC row are
                ' overwritten with the current values.
                WebDs.MyReader(
                    String.Format("Update administracionOnline.dbo.usrkeysOnline set keyseed='{0}', keyneed='{1}'where idpc='{2}' and iduser='{3}'  and passuser='{4}' and Product='{5}' and BbDd='{6}'",
                                    EscaparSql(UserInfo.KeySeed), EscaparSql(UserInfo.KeyNeed), EscaparSql(UserInfo.IdPc), EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase)), False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            Else
                ' No row exists for this PC even after the insert path above, so the user is asked
                ' for a workstation key and startup stops.
                GenerarClaves()
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Necesita la 'clave de puesto' para acceder al SIMMIX." & vbCrLf & "Póngase en contacto con PELRAVEL.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                NavBtnActivación.Visible = True
                NavBtnActivación.Enabled = True
                Exit Sub
            End If
            Try
                ' This reads which database holds the user's network data. Only SQL errors are
                ' caught here; other exceptions fall through to the outer handler.
                Dim MySeleccionRed = String.Format("Select * from administracionOnline.dbo.usrBBDDred where iduser='{0}'  and PassUser='{1}' and  Product='{2}' and  BbDd='{3}'", EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
                CustomersSet.Tables.Clear()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Cargando Redes disponibles...")
                CustomersSet = WebDs.MyReader(MySeleccionRed, True, "DB_PASSWORD_PLACEHOLDER", "RED", UserInfo.DataBase)
            Catch ex As SqlClient.SqlException
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Error obteniendo red actual: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            If CustomersSet.Tables("RED").Rows.Count > 0 Then
                ' Only the first row is used. The name is wrapped as a three-part prefix, so
                ' BBDDRED "RedX" gives "[RedX].dbo.", ready to be placed in front of table names.
                UserInfo.dataBaseRED = String.Format("[{0}].dbo.", CustomersSet.Tables("RED").Rows(0)("BBDDRED"))
            Else
                ' Without a mapping row, the prefix points to the session's own database.
                UserInfo.dataBaseRED = String.Format("[{0}].dbo.", UserInfo.DataBase)
            End If
            Try
                ' The territory table is chosen per product and database, not per user.
                Dim MySeleccionTerr = String.Format("Select * from administracionOnline.dbo.usrBBDDterritorio where Product='{0}' and  BbDd='{1}'", EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
                CustomersSet.Tables.Clear()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Cargando Territorio...")
                CustomersSet = WebDs.MyReader(MySeleccionTerr, True, "DB_PASSWORD_PLACEHOLDER", "TERR", UserInfo.DataBase)
            Catch ex As SqlClient.SqlException
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Error obteniendo bbdd territorio: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            If CustomersSet.Tables("TERR").Rows.Count > 0 Then
                UserInfo.tablaTerritorio = CustomersSet.Tables("TERR").Rows(0)("tablaTerritorio").ToString
            Else
                ' With no mapping row, a fixed shared territory table is used.
                UserInfo.tablaTerritorio = "administracionOnline.dbo.territorio_7"
            End If
            Try
                ' The segmentation tables are not qualified with a database name, so they resolve
                ' in the connection's current database. TOP 1 picks one active (USED = 1)
                ' segmentation linked to IdUnico.
                Dim MySeleccionRed = String.Format("Select top 1 seg.ID_SEG,CARPETA,NOMBRE from Segmentaciones seg,Segmentaciones_Usuarios su where seg.ID_SEG=su.ID_SEG and ID_USER='{0}' and USED=1", EscaparSql(UserInfo.IdUnico))
                CustomersSet.Tables.Clear()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Cargando Segmentación...")
                CustomersSet = WebDs.MyReader(MySeleccionRed, True, "DB_PASSWORD_PLACEHOLDER", "SEG", UserInfo.DataBase)
            Catch ex As SqlClient.SqlException
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Error obteniendo segmentación actual: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' A user with no active segmentation cannot continue, so this is a hard stop rather
            ' than a default.
            If CustomersSet.Tables("SEG").Rows.Count > 0 Then
                UserInfo.idSeg = CustomersSet.Tables("SEG").Rows(0)("ID_SEG")
            Else
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Contacte con PELRAVEL, ya que no tiene una segmentación asignada al usuario.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Try
                Dim MySeleccionPermisos2 = String.Format("Select *,GETDATE() as t from administracionOnline.dbo.NewPermisos where iduser='{0}'  and PassUser='{1}' and  Product='{2}' and  BbDd='{3}'", EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
                ' The left join adds NombreMarca from the sales brand coding table when
                ' MarcasVentas matches a CodMarca. With no match, that column is null, and
                ' ToString later turns it into an empty string.
                Dim MySeleccionPermisos = "Select *,GETDATE() as t, v.NombreMarca " &
                                          "from administracionOnline.dbo.NewPermisos n left join dbo.Ventas_Codificacion_Marcas v " &
                                          "on v.CodMarca = n.MarcasVentas " &
                                          $"where n.iduser='{EscaparSql(UserInfo.IdUser)}' " &
                                          $"and n.PassUser='{EscaparSql(UserInfo.PassUser)}' " &
                                          $"and n.Product='{EscaparSql(UserInfo.Product)}' " &
                                          $"and n.BbDd='{EscaparSql(UserInfo.DataBase)}' "

                CustomersSet.Tables.Clear()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Obteniendo Permisos...")
                CustomersSet = WebDs.MyReader(MySeleccionPermisos, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
            Catch ex As SqlClient.SqlException
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Error obteniendo permisos: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' Only the first permission row is used. If there is no row at all, startup stops in
            ' the Else branch further down.
            If CustomersSet.Tables("Table").Rows.Count > 0 Then
                ' t is the database server's GETDATE, so AccessDateTime records the server clock
                ' rather than this PC's clock.
                Dim fechahora As Date = CustomersSet.Tables("Table").Rows(0)("t")
                ' Each part below is zero-padded to two digits by hand. For example, month 3
                ' becomes "03", day 5 becomes "05" and hour 9 becomes "09", and the final text has
                ' the form yyyy-MM-dd HH:mm:ss.
                Dim auxmes As String = Month(fechahora)
                If Month(fechahora) < 10 Then
                    auxmes = "0" & Month(fechahora)
                End If
                UserInfo.AccessDateTime = String.Format("{0}-{1}", Year(fechahora), auxmes)
                auxmes = DateAndTime.Day(fechahora)
                If DateAndTime.Day(fechahora) < 10 Then
                    auxmes = "0" & DateAndTime.Day(fechahora).ToString
                End If
                UserInfo.AccessDateTime = String.Format("{0}-{1}", UserInfo.AccessDateTime, auxmes)
                auxmes = Hour(fechahora)
                If Hour(fechahora) < 10 Then
                    auxmes = "0" & Hour(fechahora)
                End If
                UserInfo.AccessDateTime = String.Format("{0} {1}", UserInfo.AccessDateTime, auxmes)
                auxmes = Minute(fechahora)
                If Minute(fechahora) < 10 Then
                    auxmes = "0" & Minute(fechahora)
                End If
                UserInfo.AccessDateTime = String.Format("{0}:{1}", UserInfo.AccessDateTime, auxmes)
                auxmes = Second(fechahora)
                If Second(fechahora) < 10 Then
                    auxmes = "0" & Second(fechahora)
                End If
                UserInfo.AccessDateTime = String.Format("{0}:{1}", UserInfo.AccessDateTime, auxmes)
                UserInfo.DataBase = DdBb
                UserInfo.Nombre = CustomersSet.Tables("Table").Rows(0)("Nombre").ToString
                UserInfo.Apellidos = CustomersSet.Tables("Table").Rows(0)("Apellidos").ToString
                UserInfo.Empresa = CustomersSet.Tables("Table").Rows(0)("Empresa").ToString
                ' The network name is taken from the company name, not from a column of its own.
                UserInfo.nombreRed = UserInfo.Empresa
                UserInfo.nombreGeoRedes = CustomersSet.Tables("Table").Rows(0)("GeoRedesMarca").ToString
                UserInfo.nombreMarca = CustomersSet.Tables("Table").Rows(0)("NombreMarca").ToString
                UserInfo.Segm = CustomersSet.Tables("Table").Rows(0)("TipoSeg").ToString
                UserInfo.Red = CustomersSet.Tables("Table").Rows(0)("TipoRed").ToString
                ' These columns are assigned straight from the row with implicit conversion. A
                ' null or mismatched value therefore throws, and the exception ends up in the
                ' outer Catch.
                UserInfo.MaxTimeOut = CustomersSet.Tables("Table").Rows(0)("MaxTimeOut")
                UserInfo.MaxReg = CustomersSet.Tables("Table").Rows(0)("MaxReg")
                UserInfo.TerritoryKey = CustomersSet.Tables("Table").Rows(0)("TerritoryKey")
                UserInfo.LevelDataKey = CustomersSet.Tables("Table").Rows(0)("LevelDataKey")
                UserInfo.PriceKey = CustomersSet.Tables("Table").Rows(0)("PriceKey")
                UserInfo.EfficiencyKey = CustomersSet.Tables("Table").Rows(0)("EfficiencyKey")
                UserInfo.AdminSeg = False
                ' Only the exact text YES grants segmentation admin. Any other value leaves the
                ' flag False.
                If CustomersSet.Tables("Table").Rows(0)("AdminSeg") = "YES" Then
                    UserInfo.AdminSeg = True
                End If
                UserInfo.AdminRed = False
                If CustomersSet.Tables("Table").Rows(0)("AdminRed") = "YES" Then
                    UserInfo.AdminRed = True
                End If
                UserInfo.AccesoDesRed = False
                ' AccesoDesRed is read only when that column exists in the result, so a
                ' permissions table without it does not throw and simply leaves the flag False. A
                ' value of "1" turns it on.
                For Each columna In CustomersSet.Tables("Table").Columns
                    If columna.ToString = "AccesoDesRed" Then
                        If CustomersSet.Tables("Table").Rows(0)("AccesoDesRed") = "1" Then
                            UserInfo.AccesoDesRed = True
                        End If
                    End If
                Next
                UserInfo.accesoRedPostVenta = CustomersSet.Tables("Table").Rows(0)("AccesoRedPostVenta")
                UserInfo.accesoDesRedPostVenta = CustomersSet.Tables("Table").Rows(0)("AccesoDesRedPostVenta")
                With UserInfo
                    .OpenCloseReport = CustomersSet.Tables("Table").Rows(0)("OpenCloseReport")
                    .OpcionCanales = CustomersSet.Tables("Table").Rows(0)("OpcionCanales")
                    .Graficos = CustomersSet.Tables("Table").Rows(0)("Graficos")
                    .ExpExcel = CustomersSet.Tables("Table").Rows(0)("ExpExcel")
                    .ExpExcelSinFormato = CustomersSet.Tables("Table").Rows(0)("ExpExcelSinFormato")
                    .ExpExcelPestañas = CustomersSet.Tables("Table").Rows(0)("ExpExcelPestañas")
                    .Email = CustomersSet.Tables("Table").Rows(0)("Email")
                    ' The e-mail text is copied only when it is not empty; otherwise Emailtxt
                    ' keeps whatever value it already held.
                    If CustomersSet.Tables("Table").Rows(0)("txtEmail").ToString <> "" Then
                        .Emailtxt = CustomersSet.Tables("Table").Rows(0)("txtEmail")
                    End If
                End With
                ' Convert.ToBoolean on text accepts only True or False, in any case. An empty
                ' string from a null column throws a FormatException, which is caught by the outer
                ' Catch.
                UserInfo.totalEspaña = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("TotalEspaña").ToString)
                UserInfo.todasProvincias = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("TodasProvincias").ToString)
                UserInfo.desgloseMuniCp = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("DesgloseMuniCp").ToString)
                UserInfo.redes = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("Redes").ToString)
                UserInfo.mapasProvincia = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("MapasProvincia").ToString)
                UserInfo.indices = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("Indices").ToString)
                UserInfo.mapasMappoint = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("MapasMappoint").ToString)
                ' Three of the four combinations of totalEspaña and todasProvincias set
                ' desgloseProvincial to True. Only totalEspaña False together with todasProvincias
                ' True leaves it at its previous value.
                If UserInfo.totalEspaña = True AndAlso UserInfo.todasProvincias = True Then
                    UserInfo.desgloseProvincial = True
                End If
                If UserInfo.totalEspaña = False AndAlso UserInfo.todasProvincias = False Then
                    UserInfo.desgloseProvincial = True
                End If
                If UserInfo.totalEspaña = True AndAlso UserInfo.todasProvincias = False Then
                    UserInfo.desgloseProvincial = True
                End If
                UserInfo.PuntosVenta = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("PuntosVenta").ToString)
                ' A null or empty MarcasVentas means no sales access, and all sales fields are
                ' cleared. Otherwise the brand code selects the sales database.
                If IsDBNull(CustomersSet.Tables("Table").Rows(0)("MarcasVentas")) = True Or CustomersSet.Tables("Table").Rows(0)("MarcasVentas").ToString = "" Then
                    UserInfo.AccesoVentas = False
                    UserInfo.MarcasVentas = ""
                    UserInfo.bbddVentas = ""
                    UserInfo.NombreMarcaVentas = ""
                Else
                    UserInfo.AccesoVentas = True
                    UserInfo.MarcasVentas = CustomersSet.Tables("Table").Rows(0)("MarcasVentas")
                    ' For example, brand code ABC gives the database name Ventas_ABC.
                    UserInfo.bbddVentas = "Ventas_" & UserInfo.MarcasVentas
                    UserInfo.NombreMarcaVentas = CustomersSet.Tables("Table").Rows(0)("NombreMarca").ToString
                End If
                UserInfo.AccesoVentasSeleccion = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("AccesoVentasSeleccion").ToString)
                UserInfo.MarcaUsuario = CustomersSet.Tables("Table").Rows(0)("MarcaUsuario").ToString
                UserInfo.accesoCCube = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("AccesoCubosCCube").ToString)
                UserInfo.accesoPrevisiones = Convert.ToBoolean(CustomersSet.Tables("Table").Rows(0)("AccesoPrevisiones").ToString)
                CustomersSet.Tables.Clear()
                ' A restricted user (todasProvincias False) gets the list of allowed province ids.
                ' Users who may see every province get an empty list instead.
                If UserInfo.todasProvincias = False Then
                    Dim MySeleccionProvincia = String.Format("Select idprov,provincia as nprov from administracionOnline.dbo.usrProvinciasOnline  where administracionOnline.dbo.usrProvinciasOnline.IdUser='{0}'" & _
                                                             " and administracionOnline.dbo.usrProvinciasOnline.passUser='{1}' and administracionOnline.dbo.usrProvinciasOnline.Bbdd='{2}' and administracionOnline.dbo.usrProvinciasOnline.Product='{3}'", EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.DataBase), EscaparSql(UserInfo.Product))
                    porc = (i * 100) / final
                    i = i + 1
                    startProgressChart.cambiarSubTitleSplashScreen("Selección de Territorio...")
                    CustomersSet = WebDs.MyReader(MySeleccionProvincia, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                    UserInfo.idprovDesglose = ""
                    If CustomersSet.Tables("Table").Rows.Count > 0 Then
                        ' Each id is quoted and followed by a comma. For example, ids 08 and 28
                        ' build "'08','28',".
                        For i2 = 0 To CustomersSet.Tables("Table").Rows.Count - 1
                            UserInfo.idprovDesglose = UserInfo.idprovDesglose & String.Format("'{0}',", CustomersSet.Tables("Table").Rows(i2)(0))
                        Next
                    End If
                    ' The trailing comma is removed, so the example above becomes "'08','28'".
                    ' With no rows the string stays empty, and Substring is skipped so it never
                    ' gets a negative length.
                    If UserInfo.idprovDesglose.Length > 0 Then
                        UserInfo.idprovDesglose = UserInfo.idprovDesglose.Substring(0, UserInfo.idprovDesglose.Length - 1)
                    End If
                Else
                    UserInfo.idprovDesglose = ""
                End If
                ' These loaders run only after every UserInfo permission field above has been set.
                ' Each step first updates porc and i and changes the splash subtitle.
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Opciones usuario...")
                cargarOpcionesUsuario()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Empresas competencia...")
                cargarEmpresasCompetencia()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Consultas usuario...")
                CargarConsultas()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Datos usuario...")
                ' porc holds the percentage computed before i was last incremented, and this call
                ' receives it unrounded.
                ComprobarDatosUsuario(Faux, porc)
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Modelos usuario...")
                ComprobarModelosVersionesUsuario()
                Try

                    ' Two SELECTs are sent in one batch: the company's own level definitions, then
                    ' the PELRAVEL ones.
                    Dim MySeleccionNiveles = $"Select * from administracionOnline.dbo.usrDefNivelesRedEmpresa where Empresa='{EscaparSql(UserInfo.Empresa)}' " &
                    $"Select * from administracionOnline.dbo.usrDefNivelesRedEmpresa where Empresa='PELRAVEL'"
                    CustomersSet.Tables.Clear()
                    ' The batch returns the company's rows first and the shared default rows
                    ' second.
                    CustomersSet = WebDs.MyReader(MySeleccionNiveles, True, "DB_PASSWORD_PLACEHOLDER", "NIV", UserInfo.DataBase)
                Catch ex As SqlClient.SqlException
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Error obteniendo niveles especificos para la red: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' Company-specific levels win whenever that first result has at least one row;
                ' only its first row is used.
                If CustomersSet.Tables("NIV").Rows.Count > 0 Then
                    UserInfo.nivelesRed.Nivel1 = CustomersSet.Tables("NIV").Rows(0)("NIVEL1").ToString
                    UserInfo.nivelesRed.Nivel1_Id = CustomersSet.Tables("NIV").Rows(0)("NIVEL1_ID").ToString
                    UserInfo.nivelesRed.Nivel2 = CustomersSet.Tables("NIV").Rows(0)("NIVEL2").ToString
                    UserInfo.nivelesRed.Nivel2_Id = CustomersSet.Tables("NIV").Rows(0)("NIVEL2_ID").ToString
                    UserInfo.nivelesRed.Nivel3 = CustomersSet.Tables("NIV").Rows(0)("NIVEL3").ToString
                    UserInfo.nivelesRed.Nivel3_Id = CustomersSet.Tables("NIV").Rows(0)("NIVEL3_ID").ToString
                    UserInfo.nivelesRed.Nivel3_Cod = CustomersSet.Tables("NIV").Rows(0)("NIVEL3_COD").ToString
                    UserInfo.nivelesRed.Nivel3_DimConc = CustomersSet.Tables("NIV").Rows(0)("NIVEL3_DIMCONC").ToString
                    UserInfo.nivelesRed.Nivel4 = CustomersSet.Tables("NIV").Rows(0)("NIVEL4").ToString
                    UserInfo.nivelesRed.Nivel4_Id = CustomersSet.Tables("NIV").Rows(0)("NIVEL4_ID").ToString
                    UserInfo.nivelesRed.Nivel4_Cod = CustomersSet.Tables("NIV").Rows(0)("NIVEL4_COD").ToString
                    UserInfo.nivelesRed.Nivel4_DimConc = CustomersSet.Tables("NIV").Rows(0)("NIVEL4_DIMCONC").ToString
                Else
                    ' The fallback reads table NIV1, which is expected to hold the second SELECT
                    ' of the batch, the shared default levels. It assumes that result has at least
                    ' one row.
                    UserInfo.nivelesRed.Nivel1 = CustomersSet.Tables("NIV1").Rows(0)("NIVEL1").ToString
                    UserInfo.nivelesRed.Nivel1_Id = CustomersSet.Tables("NIV1").Rows(0)("NIVEL1_ID").ToString
                    UserInfo.nivelesRed.Nivel2 = CustomersSet.Tables("NIV1").Rows(0)("NIVEL2").ToString
                    UserInfo.nivelesRed.Nivel2_Id = CustomersSet.Tables("NIV1").Rows(0)("NIVEL2_ID").ToString
                    UserInfo.nivelesRed.Nivel3 = CustomersSet.Tables("NIV1").Rows(0)("NIVEL3").ToString
                    UserInfo.nivelesRed.Nivel3_Id = CustomersSet.Tables("NIV1").Rows(0)("NIVEL3_ID").ToString
                    UserInfo.nivelesRed.Nivel3_Cod = CustomersSet.Tables("NIV1").Rows(0)("NIVEL3_COD").ToString
                    UserInfo.nivelesRed.Nivel3_DimConc = CustomersSet.Tables("NIV1").Rows(0)("NIVEL3_DIMCONC").ToString
                    UserInfo.nivelesRed.Nivel4 = CustomersSet.Tables("NIV1").Rows(0)("NIVEL4").ToString
                    UserInfo.nivelesRed.Nivel4_Id = CustomersSet.Tables("NIV1").Rows(0)("NIVEL4_ID").ToString
                    UserInfo.nivelesRed.Nivel4_Cod = CustomersSet.Tables("NIV1").Rows(0)("NIVEL4_COD").ToString
                    UserInfo.nivelesRed.Nivel4_DimConc = CustomersSet.Tables("NIV1").Rows(0)("NIVEL4_DIMCONC").ToString
                End If
                Try
                    ' Segment 3 is only ever switched on here. If the company has no row,
                    ' accessSegm3 and Segm3 keep their previous values.
                    Dim MySegmento3 = $"Select * from administracionOnline.dbo.usrDefSegmento3Empresa where Empresa='{EscaparSql(UserInfo.Empresa)}' "
                    CustomersSet.Tables.Clear()
                    CustomersSet = WebDs.MyReader(MySegmento3, True, "DB_PASSWORD_PLACEHOLDER", "SEG3", UserInfo.DataBase)
                    If CustomersSet.Tables("SEG3").Rows.Count > 0 Then
                        UserInfo.accessSegm3 = True
                        UserInfo.Segm3 = CustomersSet.Tables("SEG3").Rows(0)("SEGMENTO3").ToString
                    End If
                Catch ex As SqlClient.SqlException
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Error obteniendo acceso al segmento3: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                Try
                    ' Segment 4 follows the same rule as segment 3: it is only ever switched on
                    ' here.
                    Dim MySegmento4 = $"Select * from administracionOnline.dbo.usrDefSegmento4Empresa where Empresa='{EscaparSql(UserInfo.Empresa)}' "
                    CustomersSet.Tables.Clear()
                    CustomersSet = WebDs.MyReader(MySegmento4, True, "DB_PASSWORD_PLACEHOLDER", "SEG4", UserInfo.DataBase)
                    If CustomersSet.Tables("SEG4").Rows.Count > 0 Then
                        UserInfo.accessSegm4 = True
                        UserInfo.Segm4 = CustomersSet.Tables("SEG4").Rows(0)("SEGMENTO4").ToString
                    End If
                Catch ex As SqlClient.SqlException
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Error obteniendo acceso al segmento4: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                Try
                    ' Unlike the segments, this flag is first reset to False and then set only
                    ' when VALOR is exactly YES.
                    Dim consultatm = $"Select * from administracionOnline.dbo.usrOpcTipMatServEmpresa where Product='{EscaparSql(UserInfo.Product)}' and Empresa='{EscaparSql(UserInfo.Empresa)}' "
                    CustomersSet.Tables.Clear()
                    CustomersSet = WebDs.MyReader(consultatm, True, "DB_PASSWORD_PLACEHOLDER", "TM", UserInfo.DataBase)
                    UserInfo.accessTipoMatServicio = False
                    If CustomersSet.Tables("TM").Rows.Count > 0 Then
                        If CustomersSet.Tables("TM").Rows(0)("VALOR").ToString = "YES" Then UserInfo.accessTipoMatServicio = True
                    End If
                Catch ex As SqlClient.SqlException
                    SplashScreenManager.CloseForm(False)
                    XtraMessageBox.Show("Error obteniendo acceso a opciones " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
                ' The login is recorded only for external users and only when no debugger is
                ' attached. It uses the formatted AccessDateTime and the application version.
                If accesoInterno = False AndAlso Debugger.IsAttached = False Then
                    Try
                        ' A SQL error while recording the login is ignored on purpose, so a failed
                        ' log entry never blocks startup.
                        Dim insert = String.Format("Insert into administracionOnline.dbo.accesosOnlineNew ([IdUser],[PassUser],[Product],[Bbdd],[IdUnico],[KeySeed],[AccessDateTime],[Version]) values('{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}')",
                                                            EscaparSql(UserInfo.IdUser), EscaparSql(UserInfo.PassUser), EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase), EscaparSql(UserInfo.IdPc), EscaparSql(UserInfo.KeySeed), EscaparSql(UserInfo.AccessDateTime), EscaparSql(versionSIMMIX))
                        porc = (i * 100) / final
                        i = i + 1
                        startProgressChart.cambiarSubTitleSplashScreen("Accesos usuario...")
                        WebDs.MyReader(insert, False, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                    Catch ex As SqlClient.SqlException
                    End Try
                End If

            Else
                ' Reached when the permission query returned no rows, so nothing after this can be
                ' set up.
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("No se han podido asignar permisos al usuario", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Try
                ' Rows are ordered newest first, so row 0 is the latest update for this product
                ' and database.
                Dim MySeleccionBD = String.Format("Select Hora_Actualizacion,fecha_HASTA,txtActualizacion from administracionOnline.dbo.BDactualizaciones where Product='{0}' and BbDd='{1}' order by Hora_Actualizacion desc", EscaparSql(UserInfo.Product), EscaparSql(UserInfo.DataBase))
                CustomersSet.Tables.Clear()
                porc = (i * 100) / final
                i = i + 1
                startProgressChart.cambiarSubTitleSplashScreen("Datos actualización...")
                CustomersSet = WebDs.MyReader(MySeleccionBD, True, "DB_PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase)
                If CustomersSet.Tables("Table").Rows.Count > 0 Then
                    ' The time of the last data load is stored as text in the form yyyy-MM-dd
                    ' HH:mm.
                    dateUser.lastDateDataUpdate = Format(CustomersSet.Tables("Table").Rows(0)("Hora_Actualizacion"), "yyyy-MM-dd HH:mm")
                    dateUser.DiaDatos = CustomersSet.Tables("Table").Rows(0)("fecha_HASTA")
                    ' GetDateUser is called with DiaDatos before the label is set, because the
                    ' label reads DateDataUser afterwards.
                    GetDateUser(dateUser.DiaDatos, "")
                    lcDatosHasta.Text = "Datos hasta:       " & dateUser.DateDataUser
                    ' Only the galvaliaVO product reads the update description text.
                    If UserInfo.Product = "galvaliaVO" Then
                        dateUser.DescriptionDateDataUser = CustomersSet.Tables("Table").Rows(0)("txtActualizacion")
                    End If
                End If
            Catch ex As SqlClient.SqlException
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Error obteniendo fecha y descripción: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' The navigation pane is docked to the top and switched to the default look and feel.
            ' The logo button is hidden.
            TileNavPane1.Dock = DockStyle.Top
            TileNavPane1.LookAndFeel.UseDefaultLookAndFeel = True
            NavBtnLogo.Visible = False
            porc = (i * 100) / final
            i = i + 1
            startProgressChart.cambiarSubTitleSplashScreen("Opciones fechas...")
            Funciones.cargarFechaFinAñoMovil()
            porc = (i * 100) / final
            i = i + 1
            startProgressChart.cambiarSubTitleSplashScreen("Cargando entorno...")
            ' CargarEntorno receives porc rounded to a whole number. For example, a porc of 5.56
            ' would be passed as 6.
            CargarEntorno(Faux, Round(porc, 0))
            porc = (i * 100) / final
            i = i + 1
            startProgressChart.cambiarSubTitleSplashScreen("Datos de Red...")
            ' Network and segmentation data are refreshed after the environment is loaded, in this
            ' order.
            App_Informacion.ActualizarDatosRed()
            porc = (i * 100) / final
            i = i + 1
            startProgressChart.cambiarSubTitleSplashScreen("Comprobando segmentación...")
            App_Informacion.ActualizarDatosSegmentación()
            Try
                ' Company options come back as rows of TIPO and VALOR pairs for this product,
                ' database and company.
                Dim selectPAR = $"Select * from administracionOnline.dbo.usrEmpresaOpcionesOnline where Product='{EscaparSql(UserInfo.Product)}' and BbDd='{EscaparSql(UserInfo.DataBase)}' and EMPRESA='{EscaparSql(UserInfo.Empresa)}'"
                CustomersSet.Tables.Clear()
                CustomersSet = WebDs.MyReader(selectPAR, True, "DB_PASSWORD_PLACEHOLDER", "PAR", UserInfo.DataBase)
            Catch ex As SqlClient.SqlException
                SplashScreenManager.CloseForm(False)
                XtraMessageBox.Show("Error obteniendo permiso accesso a parque: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' Unknown TIPO values are ignored. AccesoParque can only be switched on here, and
            ' añosParque keeps its previous value when there is no AÑOS_PARQUE row.
            For i2 = 0 To CustomersSet.Tables("PAR").Rows.Count - 1
                Select Case CustomersSet.Tables("PAR").Rows(i2)("TIPO").ToString
                    Case "ACCESO_PARQUE"
                        If CustomersSet.Tables("PAR").Rows(i2)("VALOR").ToString = "YES" Then
                            UserInfo.AccesoParque = True
                        End If
                    Case "AÑOS_PARQUE"
                        ' Convert.ToInt16 throws on any text that is not a whole number in the
                        ' Int16 range, and that error goes to the outer Catch.
                        UserInfo.añosParque = Convert.ToInt16(CustomersSet.Tables("PAR").Rows(i2)("VALOR").ToString)
                End Select
            Next
            If UserInfo.AccesoParque = True Then
                ' The park database name is built from MarcaUsuario. For example, X gives
                ' PARQUE_X.dbo.PARQUE_FINAL.
                CustomersSet = WebDs.MyReader("SELECT MAX(AAPRQ) as MAXAÑO from PARQUE_" & UserInfo.MarcaUsuario & ".dbo.PARQUE_FINAL", True, "DB_PASSWORD_PLACEHOLDER", "PAR", UserInfo.DataBase)
                If CustomersSet.Tables("PAR").Rows.Count = 1 Then
                    ' The year count is turned into a starting year. If MAXAÑO is Y and VALOR was
                    ' 5, añosParque becomes Y − 5.
                    UserInfo.añosParque = CustomersSet.Tables("PAR").Rows(0)("MAXAÑO") - UserInfo.añosParque
                End If
            End If
            Try
                ' The forecast table gives the first and last year and month of the data. Any
                ' error here is ignored and leaves the forecast ranges as they were.
                Dim consultaAñosMesesPrev = "SELECT year(min(fecha)),month(min(fecha)),year(max(fecha)),month(max(fecha)) FROM [dbo].[previx_sm]"
                CustomersSet.Tables.Clear()
                CustomersSet = WebDs.MyReader(consultaAñosMesesPrev, True, "DB_PASSWORD_PLACEHOLDER", "PREV", UserInfo.DataBase)
                If CustomersSet.Tables("PREV").Rows.Count > 0 Then
                    UserInfo.AñoDesdePrev = CustomersSet.Tables("PREV").Rows(0)(0)
                    UserInfo.AñoHastaPrev = CustomersSet.Tables("PREV").Rows(0)(2)
                    UserInfo.MesDesdePrev = CustomersSet.Tables("PREV").Rows(0)(1)
                    UserInfo.MesHastaPrev = CustomersSet.Tables("PREV").Rows(0)(3)
                Else
                    ' Without a result row, only the years fall back to the general range; the
                    ' forecast months are left untouched.
                    UserInfo.AñoDesdePrev = UserInfo.AñoDesde
                    UserInfo.AñoHastaPrev = UserInfo.AñoHasta
                End If
            Catch ex As Exception
            End Try
            ' Ordering by the first column makes row 0 the alphabetically first group name used by
            ' this user. grTramos keeps its previous value when there is no row.
            CustomersSet = WebDs.MyReader($"Select NOMBREGRUPOCOMBINACION from administracionOnline.dbo.usrTramosOnlineGruposuserUsed " &
                                          $" where iduser='{EscaparSql(UserInfo.IdUser)}' " &
                                          $" and passuser='{EscaparSql(UserInfo.PassUser)}' " &
                                          $"and product='{EscaparSql(UserInfo.Product)}' " &
                                          $"and bbdd='{EscaparSql(UserInfo.DataBase)}' " &
                                          "order by 1 ",
                                          True, "DB_PASSWORD_PLACEHOLDER", "GRTR", UserInfo.DataBase)
            If CustomersSet.Tables("GRTR").Rows.Count > 0 Then
                UserInfo.grTramos = CustomersSet.Tables("GRTR").Rows(0)(0).ToString
            End If
            ' The subtitle label depends only on whether the Product code starts with the checked
            ' prefix.
            If UserInfo.Product.StartsWith("2wm") Then
                lcBDDSub.Text = "Two Wheels Market"
            Else
                lcBDDSub.Text = "Four Wheels Market"
            End If
            ' For these two theme names, TileColor is set to white in HTML color text.
            If UserInfo.Tema = "Visual Studio 2013 Dark" OrElse UserInfo.Tema = "Sharp Plus" Then
                TileColor = System.Drawing.ColorTranslator.ToHtml(System.Drawing.Color.White)
            End If
        Catch ex As Exception
            ' Any exception not handled by an inner Catch, such as a failed conversion, ends
            ' startup here with a general error message.
            XtraMessageBox.Show("Error accediendo a la aplicación: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This runs on every exit path, including each Exit Sub above, so the splash never
            ' stays open and the form always becomes visible again.
            SplashScreenManager.CloseForm(False)
            Me.Visible = True
        End Try
    End Sub

End Class
