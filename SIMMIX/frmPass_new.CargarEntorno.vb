' Loads the signed-in user's working environment once access is granted. GetDateUser reads the
' contract type and period bounds into UserInfo and derives the reference data date in dateUser,
' and cargarEmpresasCompetencia builds the competitor brand list as one quoted string.
' CargarEntorno switches the form to the signed-in layout, resolves the user's network and calls
' cargarDashboard, which fills a dashboard layout's XML placeholders with user values and returns
' the window size. CargarEntorno then grows the window to that size and enables navigation tiles
' by permission flags. All shared state lives in UserInfo and dateUser, so UserInfo must already
' hold the user's identity before these methods run.
Imports System.IO
Imports System.Xml
Imports NorraNix
Imports PELRAVEL_Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Navigation

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Makes a value usable inside a single-quoted SQL literal by doubling each quote, so O'Neil
    ''' becomes O''Neil; Convert.ToString turns a Nothing value into an empty string.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Sets the user's reference date in dateUser from fechaAct, a date string. With an empty
    ''' tipoCont the contract type and period bounds are read from usrFechasOnline; otherwise the
    ''' given type is used and no query runs. An unrecognised type leaves dateUser untouched.
    ''' </summary>
    Sub GetDateUser(ByVal fechaAct As String, Optional tipoCont As String = "")

        Dim dDiaHoy As String

        Dim sSentencia As String

        Dim tcontrato As String = ""

        Dim dt1 As Date

        If tipoCont = "" Then
            Try
                sSentencia = String.Format("select * from administracionOnline.dbo.usrFechasOnline where IdUser='{0}' and PassUser='{1}'  and Product='{2}' and BbDd='{3}' ", SqlLiteral(UserInfo.IdUser), SqlLiteral(UserInfo.PassUser), SqlLiteral(UserInfo.Product), SqlLiteral(UserInfo.DataBase))

                If UserInfo.bbddVentas <> "" Then
                    ' Appended to the same batch, so one call returns two result sets; the sales
                    ' database name is used as the schema prefix, and the second set is read below
                    ' as Table1.
                    sSentencia = sSentencia & String.Format("Select MARCA,FECHADESDE,FECHAHASTA,ULTIMAACTUALIZACION from {0}.dbo.Marcas where Marca = '{1}' ", UserInfo.bbddVentas, SqlLiteral(UserInfo.MarcasVentas))
                End If

                Dim ds As New DataSet

                ds = PELRAVEL_Base.WebDs.MyReader(sSentencia, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

                ' With no matching row, tcontrato stays empty and no branch of the Select Case
                ' below runs.
                If ds.Tables("Table").Rows.Count > 0 Then
                    tcontrato = ds.Tables("Table").Rows(0).Item("tipoContrato")

                    UserInfo.tipoContrato = tcontrato

                    UserInfo.AñoDesde = ds.Tables("Table").Rows(0).Item("anodesde")

                    UserInfo.MesDesde = ds.Tables("Table").Rows(0).Item("mesdesde")

                    UserInfo.AñoHasta = ds.Tables("Table").Rows(0).Item("anohasta")

                    UserInfo.MesHasta = ds.Tables("Table").Rows(0).Item("meshasta")

                End If

                If UserInfo.bbddVentas <> "" Then
                    If ds.Tables("Table1").Rows.Count > 0 Then
                        With UserInfo
                            ' Only the year and month are kept, e.g. a FECHADESDE of 2023-03-17
                            ' gives VentasAñoDesde 2023 and VentasMesDesde 3.
                            .VentasAñoDesde = Year(CDate(ds.Tables("Table1").Rows(0).Item("FECHADESDE")))

                            .VentasMesDesde = Month(CDate(ds.Tables("Table1").Rows(0).Item("FECHADESDE")))

                            .VentasAñoHasta = Year(CDate(ds.Tables("Table1").Rows(0).Item("FECHAHASTA")))

                            .VentasMesHasta = Month(CDate(ds.Tables("Table1").Rows(0).Item("FECHAHASTA")))
                        End With
                    End If
                End If

            Catch ex As SqlClient.SqlException
                ' Only SQL exceptions are caught here; the message is shown and the method returns
                ' with dateUser unchanged, while other exceptions propagate to the caller.
                XtraMessageBox.Show("Error getDateUser: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        Else
            tcontrato = tipoCont
        End If

        ' The implicit string-to-Date conversion follows the current culture, and an unparseable
        ' fechaAct throws here.
        dt1 = fechaAct

        Select Case tcontrato
            Case "Diario"
                dateUser.DateDataUser = fechaAct
                dateUser.DateDataUserFormat = dt1
                ' DateDataUserFormat2 is the compact yyyyMMdd form, e.g. 2024-05-09 becomes
                ' 20240509.
                dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
                dateUser.DescriptionDateDataUser = fechaAct
            Case "Semanal"
                ' Sent first so that Monday counts as weekday 1 in the week arithmetic; it only
                ' affects the next query if both calls share a server session.
                dDiaHoy = "SET DATEFIRST 1"
                Dim ds2 As DataSet
                ds2 = WebDs.MyReader(dDiaHoy, False, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                ' Dashes are stripped so the date reaches the server as yyyyMMdd. The first column
                ' is the Monday of that week minus one day, i.e. the previous Sunday: Wednesday
                ' 2024-05-08 has dw 3, giving Monday 2024-05-06 and then Sunday 2024-05-05. The
                ' second column is that Sunday's week number minus one.
                sSentencia = String.Format("select dateadd(day,1-datepart(dw, '{0}'), '{0}')-1 ,datename(wk,dateadd(day,1-datepart(dw, '{0}'), '{0}')-1)-1,datename(WEEKDAY,'{0}')", SqlLiteral(Replace(fechaAct, "-", "")))
                Dim ds As New DataSet
                ds = PELRAVEL_Base.WebDs.MyReader(sSentencia, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                If ds.Tables("Table").Rows.Count > 0 Then
                    Dim dt As Date
                    dt = ds.Tables("Table").Rows(0)(0)
                    dateUser.DayDateDataUser = dt.Day
                    dateUser.MonthDateDataUser = dt.Month
                    dateUser.YearDateDataUser = dt.Year
                    ' Rebuilds the date as yyyy-MM-dd text, zero-padding month and day through
                    ' Long.Parse.
                    dateUser.DateDataUser = dateUser.YearDateDataUser & "-" & Long.Parse(dateUser.MonthDateDataUser).ToString("00") & "-" & Long.Parse(dateUser.DayDateDataUser).ToString("00")
                    dateUser.DescriptionDateDataUser = String.Format("{0} (Semana {1})", dateUser.DateDataUser, ds.Tables("Table").Rows(0)(1))
                    dateUser.DateDataUserFormat = CDate(dateUser.DateDataUser)
                    dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
                End If
            Case "Quincenal"
                ' From the 15th on, the reference is the 15th of the current month, or the day
                ' itself when it is the month's last day; before the 15th it falls back to the end
                ' of the previous month. E.g. 2024-05-20 gives 2024-05-15, 2024-05-31 stays,
                ' 2024-05-10 gives 2024-04-30.
                If dt1.Day >= 15 Then
                    If dt1.Day = GetLastDayMes(dt1.Month, dt1.Year) Then
                        dateUser.DayDateDataUser = dt1.Day
                        dateUser.MonthDateDataUser = dt1.Month
                        dateUser.YearDateDataUser = dt1.Year
                        dateUser.DateDataUser = dateUser.YearDateDataUser & "-" & Long.Parse(dateUser.MonthDateDataUser).ToString("00") & "-" & Long.Parse(dateUser.DayDateDataUser).ToString("00")
                        dateUser.DescriptionDateDataUser = String.Format("Mes completo ({0} {1})", MesDesdeNumero(dateUser.MonthDateDataUser), dateUser.YearDateDataUser)
                    Else
                        dateUser.DayDateDataUser = "15"
                        dateUser.MonthDateDataUser = dt1.Month
                        dateUser.YearDateDataUser = dt1.Year
                        dateUser.DateDataUser = dateUser.YearDateDataUser & "-" & Long.Parse(dateUser.MonthDateDataUser).ToString("00") & "-15"
                        dateUser.DescriptionDateDataUser = String.Format("1ª Quincena ({0} {1})", MesDesdeNumero(dateUser.MonthDateDataUser), dateUser.YearDateDataUser)
                    End If
                Else
                    If dt1.Month = 1 Then
                        dateUser.DayDateDataUser = GetLastDayMes(1)
                        ' Here MonthDateDataUser holds the value returned by MesDesdeNumero, so
                        ' the date text below converts it back through NumeroDesdeMes.
                        dateUser.MonthDateDataUser = MesDesdeNumero(12)
                    Else
                        dateUser.DayDateDataUser = GetLastDayMes(dt1.Month - 1, dt1.Year)
                        dateUser.MonthDateDataUser = MesDesdeNumero(dt1.Month - 1)
                    End If

                    dateUser.YearDateDataUser = dt1.Year
                    ' A January date rolls back to December of the previous year.
                    If dt1.Month = 1 Then dateUser.YearDateDataUser = dt1.Year - 1

                    dateUser.DateDataUser = dateUser.YearDateDataUser & "-" & Long.Parse(NumeroDesdeMes(dateUser.MonthDateDataUser)).ToString("00") & "-" & Long.Parse(dateUser.DayDateDataUser).ToString("00")
                    dateUser.DescriptionDateDataUser = String.Format("Mes completo ({0} {1})", dateUser.MonthDateDataUser, dateUser.YearDateDataUser)
                End If
                ' Every Quincenal path ends with a yyyy-MM-dd string, which CDate parses before
                ' the compact form is derived.
                dateUser.DateDataUserFormat = CDate(dateUser.DateDataUser)
                dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format(dateUser.DateDataUserFormat.Month, "00") & Format(dateUser.DateDataUserFormat.Day, "00")
            Case "Mensual"

                ' The date is kept only when it is the last day of its month; otherwise it moves
                ' to the previous month's end, e.g. 2024-03-10 gives 2024-02-29 and 2024-01-10
                ' gives 2023-12-31.
                If dt1.Day = GetLastDayMes(dt1.Month, dt1.Year) Then
                    dateUser.DayDateDataUser = dt1.Day
                    dateUser.MonthDateDataUser = MesDesdeNumero(dt1.Month)
                    dateUser.YearDateDataUser = dt1.Year
                    dateUser.DateDataUser = dateUser.YearDateDataUser & "-" & Long.Parse(NumeroDesdeMes(dateUser.MonthDateDataUser)).ToString("00") & "-" & Long.Parse(dateUser.DayDateDataUser).ToString("00")
                    dateUser.DescriptionDateDataUser = String.Format("Mes completo ({0} {1})", dateUser.MonthDateDataUser, dateUser.YearDateDataUser)
                Else
                    If dt1.Month = 1 Then
                        dateUser.YearDateDataUser = dt1.Year - 1
                        dateUser.MonthDateDataUser = MesDesdeNumero(12)
                    Else
                        dateUser.MonthDateDataUser = MesDesdeNumero(dt1.Month - 1)
                        dateUser.YearDateDataUser = dt1.Year
                    End If

                    ' The last day is computed only after month and year are settled, so a
                    ' leap-year February gets 29.
                    dateUser.DayDateDataUser = GetLastDayMes(NumeroDesdeMes(dateUser.MonthDateDataUser), dateUser.YearDateDataUser)
                    dateUser.DateDataUser = dateUser.YearDateDataUser & "-" & Long.Parse(NumeroDesdeMes(dateUser.MonthDateDataUser)).ToString("00") & "-" & Long.Parse(dateUser.DayDateDataUser).ToString("00")
                    dateUser.DescriptionDateDataUser = String.Format("Mes completo ({0} {1})", dateUser.MonthDateDataUser, dateUser.YearDateDataUser)
                End If
                dateUser.DateDataUserFormat = CDate(dateUser.DateDataUser)
                dateUser.DateDataUserFormat2 = Format(dateUser.DateDataUserFormat.Year, "0000") & Format((dateUser.DateDataUserFormat.Month), "00") & Format((dateUser.DateDataUserFormat.Day), "00")
        End Select
    End Sub

    ''' <summary>
    ''' Builds UserInfo.empresasCompetencia as quoted brand names joined by commas, e.g. rows A and
    ''' B'C give 'A','B''C', a form that fits an SQL IN list. The field is reset first so that
    ''' repeated calls do not accumulate.
    ''' </summary>
    Private Sub cargarEmpresasCompetencia()

        UserInfo.empresasCompetencia = ""

        Dim sSentencia As String

        sSentencia = String.Format("Select MARCA from administracionOnline.dbo.usrmarcasCompetenciaOnline where IdUser='{0}'  and PassUser='{1}' and Product='{2}' and BbDd='{3}' ", SqlLiteral(UserInfo.IdUser), SqlLiteral(UserInfo.PassUser), SqlLiteral(UserInfo.Product), SqlLiteral(UserInfo.DataBase))

        Dim ds As New DataSet

        ds = PELRAVEL_Base.WebDs.MyReader(sSentencia, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                UserInfo.empresasCompetencia &= String.Format("'{0}',", SqlLiteral(ds.Tables("Table").Rows(i).Item("MARCA")))
            Next
        End If


        If UserInfo.empresasCompetencia <> "" Then
            ' Drops the trailing comma left by the loop; with no rows the value stays empty.
            UserInfo.empresasCompetencia = UserInfo.empresasCompetencia.Substring(0, UserInfo.empresasCompetencia.Length - 1)
        End If

    End Sub

    ''' <summary>
    ''' Switches the form from the access panel to the signed-in layout; frmP and Mv only feed the
    ''' progress chart, and Mv is rounded to an integer first.
    ''' </summary>
    Private Sub CargarEntorno(Optional frmP As DevExpress.XtraEditors.XtraForm = Nothing, Optional Mv As Decimal = 0)

        GrpAcceso.Visible = False

        Size = New Point(609, 650)

        pcDashboard.Height = 449

        pcInfo.Visible = True

        Logo.Image = Funciones.CargarLogo
        Logo.Visible = True

        ' Centres the logo horizontally in pcInfo using integer division.
        Logo.Location = New Point(pcInfo.Width \ 2 - Logo.Width \ 2, Logo.Location.Y)

        With UserInfo
            TxtUsuario.Text = String.Format("{0} {1}", .Nombre, .Apellidos)

            TxtEmpresa.Text = .Empresa

            If UserInfo.OpcionSegAutomatica = True Then
                lcTipoSeg.Text = "Segmentación automática"
            Else
                lcTipoSeg.Text = "Segmentación manual"
            End If

            TxtUsuario.Visible = True
            TxtEmpresa.Visible = True

            Dim dt As DataSet

            ' Joins the user's unique id to its networks in Redes_7; idRed is set only when
            ' exactly one row matches, so zero or several networks leave it unchanged.
            dt = WebDs.MyReader("Select ru.ID_USER, ru.ID_RED, r.NOMBRE, r.EMPRESA, r.LAST_MOD " &
                                "from Redes_Usuarios ru,  Redes_7 r " &
                                "where ru.ID_USER = '" & SqlLiteral(UserInfo.IdUnico) & "' " &
                                "and r.ID_RED = ru.ID_RED ", True, "YOUR_WEBDS_KEY", "RED", UserInfo.DataBase)
            If dt.Tables("RED").Rows.Count = 1 Then
                UserInfo.idRed = dt.Tables("RED").Rows(0)("ID_RED")
            End If

            ' Any failure while loading the dashboard is swallowed, and a fixed target size of
            ' 1000 by 710 replaces the one from the dashboard row.
            Try
                startProgressChart.valorProgressChartWithP(frmP, Convert.ToInt32(Math.Round(Mv, 0)), "Cargando Dashboard...")

                cargarDashboard()
            Catch ex As Exception
                UserInfo.frmHeight = 1000
                UserInfo.frmWidth = 710
            End Try

            ' Grows the window step by step: width by 15 per pass, and height by 5 while it is at
            ' most frmWidth, stopping once width reaches frmHeight. From a width of 609 with
            ' frmHeight 1000 this takes 27 passes (609 + 27 × 15 = 1014), after which the exact
            ' size is set.
            Do While True
                Width += 15

                If Height <= UserInfo.frmWidth Then
                    Height += 5
                End If

                Update()
                Update()

                If Width >= UserInfo.frmHeight Then
                    Exit Do
                End If

            Loop

            ' frmHeight is assigned to Height and frmWidth to Width.
            Height = UserInfo.frmHeight
            Width = UserInfo.frmWidth

            ' pcDashboard is 90 pixels shorter than the form and pcInfo 5 pixels shorter than
            ' pcDashboard.
            pcDashboard.Height = Height - 90
            pcInfo.Height = pcDashboard.Height - 5

            pcDashboard.Visible = True

            TileNavPane1.BackgroundImage = Nothing
            ' Lets pending paint messages run, so the cleared background redraws before the tiles
            ' appear.
            Application.DoEvents()

            NavBtnInformes.Visible = True

            NavCatRed.Visible = True
            NavCatSeg.Visible = True

            btnRecordarContraseña.Visible = False

            ' A value of 0 shows the post-sale tile with its sub-tiles disabled, and 1 enables
            ' them; any other value leaves them as they were.
            If UserInfo.accesoRedPostVenta = 0 Then
                NavPostVenta.Tile.Visible = True
                NavPostVenta.Tile.Enabled = False

                PVConsultar.Tile.Enabled = False

                PVDesarrollo.Tile.Enabled = False
            ElseIf UserInfo.accesoRedPostVenta = 1 Then
                NavPostVenta.Visible = True
                NavPostVenta.Enabled = True

                PVConsultar.Tile.Enabled = True

                PVDesarrollo.Tile.Enabled = True

            End If

            ' The development tile is always visible; it is enabled for network administrators or
            ' users with development or sales-selection access.
            If UserInfo.AdminRed Or UserInfo.AccesoDesRed = True Or UserInfo.AccesoVentasSeleccion = True Then
                VNDesarrollo.Tile.Visible = True
                VNDesarrollo.Tile.Enabled = True
            Else
                VNDesarrollo.Tile.Visible = True
                VNDesarrollo.Tile.Enabled = False
            End If
            ' For users without segmentation admin rights, the maintenance tile is hidden entirely
            ' rather than just disabled.
            If UserInfo.AdminSeg Then
                SegMantenimiento.Tile.Visible = True
                SegMantenimiento.Tile.Enabled = True
            Else
                SegMantenimiento.Tile.Visible = False
                SegMantenimiento.Tile.Enabled = False
            End If

            NavBtnVisualizador.Visible = True

            NavBtnOpciones.Visible = True
            NavBtnUsuario.Visible = True

            TileNavItemRed.Tile.Enabled = UserInfo.AdminRed
            TileNavItemSegmentacion.Tile.Enabled = UserInfo.AdminSeg
            TileNavItemDesarrolloRed.Tile.Enabled = UserInfo.AccesoDesRed

        End With
    End Sub

    ''' <summary>
    ''' Loads the user's dashboard. The first query cross-joins the database's Actualizando flag
    ''' with its most recent fecha_HASTA, so nothing loads when the product/database pair lacks an
    ''' estadoBD row or any update record.
    ''' </summary>
    Private Sub cargarDashboard()
        Try
            Dim tblTableAdapterdashBoard As DataTable


            tblTableAdapterdashBoard = WebDs.MyReader(" SELECT    Actualizando, fecha_HASTA " &
                                      " FROM " &
                                      " (  Select Actualizando " &
                                       " FROM   administracionOnline.dbo.estadoBD " &
                                       " WHERE  PRODUCT = '" & SqlLiteral(UserInfo.Product) & "'" &
                                        "     AND BBDD = '" & SqlLiteral(UserInfo.DataBase) & "' " &
                                       " ) c, " &
                                       "  (  Select Top 1 fecha_HASTA " &
                                       " FROM         administracionOnline.dbo.BDactualizaciones " &
                                       " WHERE        Product = '" & SqlLiteral(UserInfo.Product) & "' " &
                                        "          AND BbDd = '" & SqlLiteral(UserInfo.DataBase) & "' " &
                                       " ORDER BY Hora_Actualizacion DESC  " &
                                       " ) d ", True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase).Tables(0)

            If tblTableAdapterdashBoard.Rows.Count > 0 Then

                ' Only the first matching row is used when the user has several dashboards.
                Dim dtAdmin = WebDs.MyReader("SELECT usdb.IdDashBoard,sdb.url,sdb.height,sdb.width,usdb.[ApiDatos], usdb.[XML],usdb.[XMLactualizando] " &
                                             " FROM administraciononline.dbo.usrSimmixDashBoard usdb, administraciononline.dbo.SimmixDashBoards sdb" &
                                             " WHERE usdb.IdDashBoard = sdb.IdDashBoard And usdb.IdUser = '" & SqlLiteral(UserInfo.IdUser) & "' ", True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase).Tables(0)

                If dtAdmin.Rows.Count > 0 Then

                    UserInfo.IdDashBoard = dtAdmin.Rows(0).Item("IdDashBoard")
                    ' These sizes become the target of the window growth in CargarEntorno.
                    UserInfo.frmHeight = dtAdmin.Rows(0).Item("height")
                    UserInfo.frmWidth = dtAdmin.Rows(0).Item("width")
                    UserInfo.urlDashBoard = dtAdmin.Rows(0).Item("ApiDatos")
                    UserInfo.xmlActualizando = dtAdmin.Rows(0).Item("xmlActualizando")
                    UserInfo.xml = dtAdmin.Rows(0).Item("XML")

                    Dim xmlFormBytes As Byte()

                    ' While the database is flagged as updating (SI), the updating layout is
                    ' loaded and Timer2 fires every 300000 ms, five minutes; otherwise the normal
                    ' layout loads and the timer is stopped.
                    If tblTableAdapterdashBoard.Rows(0).Item("Actualizando") = "SI" Then
                        xmlFormBytes = WebDs.GetFileByte("YOUR_FILE_KEY", UserInfo.xmlActualizando)

                        Timer2.Interval = 300000

                        Timer2.Enabled = True

                        Timer2.Start()

                    Else
                        xmlFormBytes = WebDs.GetFileByte("YOUR_FILE_KEY", UserInfo.xml)

                        Timer2.Enabled = False

                        Timer2.Stop()
                    End If

                    Dim xmlStr As New MemoryStream(xmlFormBytes)

                    Dim XmlDoc = New XmlDocument()
                    XmlDoc.Load(xmlStr)

                    ' Placeholders are replaced in the serialized XML with values escaped by
                    ' SecurityElement.Escape, so characters such as & or < keep the document well
                    ' formed when it is reassigned to InnerXml.
                    XmlDoc.InnerXml = XmlDoc.InnerXml.Replace("[[iduser]]", System.Security.SecurityElement.Escape(Convert.ToString(UserInfo.IdUser))).Replace("[[empresa]]", System.Security.SecurityElement.Escape(Convert.ToString(UserInfo.Red))).Replace("[[idseg]]", System.Security.SecurityElement.Escape(Convert.ToString(UserInfo.idSeg))).Replace("[[uri]]", System.Security.SecurityElement.Escape(Convert.ToString(UserInfo.urlDashBoard)))

                    Dim newStr As New MemoryStream()
                    XmlDoc.Save(newStr)
                    newStr.Flush()
                    ' Rewinds the stream after saving so that LoadDashboard reads it from the
                    ' start.
                    newStr.Position = 0
                    DashboardViewer1.LoadDashboard(newStr)

                Else
                    ' With no dashboard assigned to the user, the refresh button is hidden.
                    sbRefreshDash.Visible = False
                End If


            End If


        Catch ex As Exception
            ' Rethrows with the original stack; CargarEntorno catches it and applies its fixed
            ' size.
            Throw
        End Try
    End Sub

End Class
