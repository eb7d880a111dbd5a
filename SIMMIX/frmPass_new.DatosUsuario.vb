' Loads per-user data from the administracionOnline database during the connection step and stores
' it on the shared UserInfo object. Every query is built by joining UserInfo values passed through
' TextoSql and is run with MyReader. MyReader is called with True where a DataSet is read back and
' with False for statements whose result is not used. ComprobarDatosUsuario makes the user fill in
' contact details before continuing. CargarConsultas moves the user's saved queries into
' usrconsultasOnline_7 and rewrites their LICENCIAS and REGION values,
' ComprobarModelosVersionesUsuario builds SQL text aimed at #datosD, and cargarOpcionesUsuario
' turns option rows into flags, paths and the visual theme; all read UserInfo fields such as
' IdUser, PassUser, Product, DataBase and Empresa, so those must be set first.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports System.Linq

Imports System.Deployment.Application.ApplicationDeployment


Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports Nevron.GraphicsCore

Imports APP_Launcher
Imports DevExpress.XtraBars
Imports NorraNix
Imports PELRAVEL_Base

Partial Public Class frmPass_new
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Panel Conectar"
    ''' <summary>
    ''' Doubles each single quote so a value can sit between quotes in a SQL literal; for example
    ''' O'Neil becomes O''Neil. Convert.ToString turns Nothing into an empty string, so a missing
    ''' value gives an empty literal rather than an exception.
    ''' </summary>
    Private Shared Function TextoSql(ByVal valor As Object) As String
        Return Convert.ToString(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Acts only when the name or the email in UserInfo is empty; both tests are evaluated because
    ''' Or does not short-circuit. The passed form is hidden while the warning and the
    ''' frmInforUsuario dialog are shown, then made visible again.
    ''' </summary>
    Private Sub ComprobarDatosUsuario(ByRef frmP As DevExpress.XtraEditors.XtraForm, ByVal mV As Double)
        If UserInfo.Nombre = "" Or UserInfo.Emailtxt = "" Then
            frmP.Visible = False
            ' DoEvents lets the hide be processed before the modal message box blocks the thread.
            Application.DoEvents()

            XtraMessageBox.Show("Es necesario tener sus datos de contacto (Nombre, Apellidos " &
                "y email)" & vbNewLine & "para poder informarle sobre incidencias en el servicio.",
                "Simmix",
                MessageBoxButtons.OK,
                MessageBoxIcon.Exclamation)

            ' Blocks until the contact form is closed, after which the calling form is restored.
            frmInforUsuario.ShowDialog()

            frmP.Visible = True
            Application.DoEvents()

        End If
    End Sub

    ''' <summary>
    ''' Moves the current user's saved queries from usrconsultasOnline to usrconsultasOnline_7 and
    ''' normalises two columns there. It does nothing when the source table does not exist or holds
    ''' no row for the user's IdUser, PassUser, Product and BbDd.
    ''' </summary>
    Private Sub CargarConsultas()


        ' OBJECT_ID with type U returns NULL unless a user table of that name exists, so the batch
        ' returns exactly one row with res 1 or 0; the next check reads that first row.
        Dim comprobarTablaIDX As String =
                        "IF OBJECT_ID (N'administracionOnline.dbo.usrConsultasOnline', N'U') IS NOT NULL " &
                        " SELECT 1 AS res ELSE" &
                        " SELECT 0 AS res"

        Dim DsID As New DataSet
        DsID = MyReader(comprobarTablaIDX, True, "Pd37Gs5h", "Table", UserInfo.DataBase)
        If DsID.Tables("Table").Rows(0).Item("res").ToString = "1" Then

            Dim DsIDX As DataSet
            ' Same SELECT as the copy below; its rows are only counted to decide whether a move is
            ' needed.
            DsIDX = MyReader($"SELECT *,'','' from administracionOnline.dbo.usrconsultasOnline " & "WHERE IDUSER='" &
                       TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                       TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' ", True,
                       "Pd37Gs5h", "consultas", UserInfo.DataBase)

            If DsIDX.Tables("consultas").Rows.Count > 0 Then

                ' One batch in which the INSERT copies the matched rows, appending two empty
                ' string columns, and only then the DELETE removes them, so the order of the two
                ' statements matters. Because the INSERT has no column list, the target table must
                ' have the source's columns plus two more.
                Dim CopyConsultas As String =
                       $"insert into administracionOnline.dbo.usrconsultasOnline_7 SELECT *,'','' from administracionOnline.dbo.usrconsultasOnline " & "WHERE IDUSER='" &
                       TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                       TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " & $"DELETE from administracionOnline.dbo.usrconsultasOnline " & "WHERE IDUSER='" &
                       TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                       TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' "

                MyReader(CopyConsultas, False, "Pd37Gs5h", "Table", UserInfo.DataBase)

                Try

                    ' Seven UPDATEs on the copied rows, each with the same four-key filter.
                    ' LICENCIAS is cast to nvarchar, the codes 01. to 05. are stripped, A1-B
                    ' becomes B, and a trailing comma and open quote after the listed "B" or "A2"
                    ' sequences is cut. For example, 01.A1-B becomes A1-B after the first update
                    ' and B after the second. REGION is set to "00 | España", with the double
                    ' quotes, when it contains España, is empty, or equals 00.
                    Dim strUpdateX As String = $"Update administracionOnline.dbo.usrconsultasOnline_7 set LICENCIAS=replace(replace(replace(replace(replace(cast(LICENCIAS as nvarchar),'01.',''),'02.',''),'03.',''),'04.',''),'05.','') " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " +
                            $"Update administracionOnline.dbo.usrconsultasOnline_7 set LICENCIAS=replace(cast(LICENCIAS as nvarchar),'A1-B','B') " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " +
                           $"Update administracionOnline.dbo.usrconsultasOnline_7 set LICENCIAS=replace(cast(LICENCIAS as nvarchar),'""AM"",""AM"",""B"",""','""AM"",""AM"",""B""') " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " &
                           $"Update administracionOnline.dbo.usrconsultasOnline_7 set LICENCIAS=replace(cast(LICENCIAS as nvarchar),'""AM"",""B"",""A2"",""','""AM"",""B"",""A2""') " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " +
                         $"Update administracionOnline.dbo.usrconsultasOnline_7 set REGION='""00 | España""' " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " +
                           $"and REGION like '%España%'" +
                         $"Update administracionOnline.dbo.usrconsultasOnline_7 set REGION='""00 | España""' " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " +
                            $"and REGION like ''" +
                          $"Update administracionOnline.dbo.usrconsultasOnline_7 set REGION='""00 | España""' " & "WHERE IDUSER='" &
                            TextoSql(UserInfo.IdUser) & "'" & " and PASSUSER='" & TextoSql(UserInfo.PassUser) & "'" & " and Product='" &
                            TextoSql(UserInfo.Product) & "'" & " and BbDd='" & TextoSql(UserInfo.DataBase) & "' " +
                           $"and REGION like '00'"

                    ' Any exception from this batch is caught and ignored; the copy and delete
                    ' have already run by then.
                    MyReader(strUpdateX, False, "Pd37Gs5h", "Table", UserInfo.DataBase)

                Catch ex As Exception

                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds UserInfo.strUpdateModelos as a string of UPDATE statements on #datosD. Since
    ''' #datosD is a local temporary table, the text only works in a session where that table
    ''' exists. The method also loads the company's sales-model select and group-by expressions.
    ''' </summary>
    Public Sub ComprobarModelosVersionesUsuario()
        Dim DsModelos As New DataSet
        ' Cleared first so repeated calls do not append to the statements from an earlier run.
        UserInfo.strUpdateModelos = ""
        DsModelos = MyReader($"select * from administracionOnline.dbo.usrDefVersiones" & "Users" & " where EMPRESA='" & TextoSql(UserInfo.Empresa) & "' and USUARIO='" & TextoSql(UserInfo.IdUser) & "'", True,
                              "Pd37Gs5h", "Table", UserInfo.DataBase)

        ' The per-user row only acts as a switch: when the company and user pair has any row,
        ' every row of usrDefVersiones is applied, not only rows tied to this user.
        If DsModelos.Tables("Table").Rows.Count > 0 Then
            DsModelos = MyReader($"select * from administracionOnline.dbo.usrDefVersiones", True,
                               "Pd37Gs5h", "Table2", UserInfo.DataBase)
            If DsModelos.Tables("Table2").Rows.Count > 0 Then

                For i As Integer = 0 To DsModelos.Tables("Table2").Rows.Count - 1
                    ' Prefixes the version with PREF_VERSION and a space; for example,
                    ' PREF_VERSION EV and version 1.5 give EV 1.5. The WHERE clause is completed
                    ' by one of the two branches below.
                    UserInfo.strUpdateModelos &= $" UPDATE #datosD set version='" & TextoSql(DsModelos.Tables("Table2").Rows(i).Item("PREF_VERSION")) & " ' + version where "

                    ' A non-empty PRICARID selects the rows by that column; otherwise the match
                    ' falls back to the marca and modelo pair.
                    If DsModelos.Tables("Table2").Rows(i).Item("PRICARID").ToString <> "" Then
                        UserInfo.strUpdateModelos &= $" PRICARID='" & TextoSql(DsModelos.Tables("Table2").Rows(i).Item("PRICARID")) & "' "

                    Else
                        UserInfo.strUpdateModelos &= $" marca='" & TextoSql(DsModelos.Tables("Table2").Rows(i).Item("MARCA")) & "' " & " and modelo = " & "'" & TextoSql(DsModelos.Tables("Table2").Rows(i).Item("MODELO")) & "' "

                    End If
                Next

            End If
        End If
        ' Each usrDefModelosEmpresa row renames modelo to MODELONEW for one marca and modelo pair.
        ' These statements follow the version prefixes in the same string, so they run after them.
        DsModelos = MyReader($"select * from administracionOnline.dbo.usrDefModelosEmpresa" & " where EMPRESA='" & TextoSql(UserInfo.Empresa) & "'", True,
                              "Pd37Gs5h", "Table", UserInfo.DataBase)

        If DsModelos.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To DsModelos.Tables("Table").Rows.Count - 1
                UserInfo.strUpdateModelos &= $" UPDATE #datosD set modelo='" & TextoSql(DsModelos.Tables("Table").Rows(i).Item("MODELONEW")) & "'" _
                                                 & $" WHERE MARCA='" & TextoSql(DsModelos.Tables("Table").Rows(i).Item("MARCA")) & "'" _
                                                 & $" and modelo='" & TextoSql(DsModelos.Tables("Table").Rows(i).Item("MODELO")) & "' "

            Next
        End If
        ' Only the first returned row is used.
        DsModelos = MyReader($"select * from administracionOnline.dbo.usrDefModelosVentas" & " where EMPRESA='" & TextoSql(UserInfo.Empresa) & "'", True,
                              "Pd37Gs5h", "Table", UserInfo.DataBase)

        If DsModelos.Tables("Table").Rows.Count > 0 Then
            UserInfo.strModelosVentasSelect = $"{DsModelos.Tables("Table").Rows(0).Item("MODELO_VENTAS")}"

            ' The GROUP BY form is the same expression with AS producto removed; for example,
            ' marca + modelo AS producto yields marca + modelo with a trailing space. If no row
            ' exists, both fields keep their earlier values.
            UserInfo.strModelosVentasGroupBy = $"{DsModelos.Tables("Table").Rows(0).Item("MODELO_VENTAS").ToString.Replace("AS producto", "")}"

        End If

    End Sub

    ''' <summary>
    ''' Reads every stored option for the user in one UNION ALL query and maps each row onto
    ''' UserInfo. It also applies the saved theme to the form's look and to Pb2.
    ''' </summary>
    Public Sub cargarOpcionesUsuario()

        ' These three default to on and are turned off only by a NO value; the other flags are
        ' left untouched when their row is absent.
        UserInfo.OpcionGraficosInforme = True
        UserInfo.OpcionAdvertencias = True
        UserInfo.OpcionSegAutomatica = True

        ' Each branch selects one TIPO with the same four-key filter. The DEFCANALES branch builds
        ' a row from usrdefcanales by company, with constant user columns plus DEFINICION as
        ' VALOR. For SELECT * to line up in the UNION, usrOpcionesOnline must have those six
        ' columns in that order.
        Dim Consult As String = $"Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
              & " and tipo='" & "GRAFICOS" & "'" _
              & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
              & " and tipo='" & "ADVERTENCIAS" & "'" _
              & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "TEMA" & "'" _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "SEGAUT" & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "CANALESMARCA" & "' " _
            & $"union all select '" & TextoSql(UserInfo.IdUser) & "' as IdUser,'" & TextoSql(UserInfo.PassUser) & "' as PassUSer,'" & TextoSql(UserInfo.Product) & "' as Product, '" & TextoSql(UserInfo.DataBase) & "' as BdDd,'" & "DEFCANALES" & "' as TIPO,DEFINICION as VALOR from administracionOnline.dbo.usrdefcanales" _
            & " where EMPRESA='" & TextoSql(UserInfo.Empresa) & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "EXPORTPESTAÑASXLS" & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "EXPORTNOMBRECOLUMNAS" & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "EXPORTINFORMACIONCUBO" & "' " _
        & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "EFECTIVIDADCCUBE" & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "CUBOPOBLACION" & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
          & " and tipo='" & "RUTAEXPORTCADENA" & "' " _
                              & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "ACABADOS" & "' " _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
            & " and tipo='" & "PUBLIC_RED_OFICIAL" & "'" _
            & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
                & " and tipo='" & "ADMIN_AREA_MANAGER" & "'" _
                & $"union all Select * from administracionOnline.dbo.usrOpcionesOnline" _
              & " where iduser='" & TextoSql(UserInfo.IdUser) & "'" _
              & " and passuser='" & TextoSql(UserInfo.PassUser) & "'" _
              & " and Product='" & TextoSql(UserInfo.Product) & "'" _
              & " and BbDd='" & TextoSql(UserInfo.DataBase) & "'" _
                & " and tipo='" & "INFORMEREDMODIFICADA" & "'"

        Dim DsOpcionesUsuario As New DataSet
        DsOpcionesUsuario = MyReader(Consult, True, "Pd37Gs5h", "Table", UserInfo.DataBase)

        ' Rows are applied in the order returned; if a TIPO appears more than once, the last row
        ' wins.
        For i As Integer = 0 To DsOpcionesUsuario.Tables("Table").Rows.Count - 1
            Dim TIPO As String = DsOpcionesUsuario.Tables("Table").Rows(i).Item("TIPO").ToString
            Select Case TIPO

                Case "EXPORTPESTAÑASXLS"

                    ' For the YES-style options, any value other than YES, including an empty one,
                    ' sets the flag to False.
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.exportPestañasXLS = True
                    Else
                        UserInfo.exportPestañasXLS = False
                    End If

                Case "EFECTIVIDADCCUBE"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.accesoEfectividadCCUBE = True
                    Else
                        UserInfo.accesoEfectividadCCUBE = False
                    End If

                Case "CUBOPOBLACION"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.accesoCuboPoblacion = True
                    Else
                        UserInfo.accesoCuboPoblacion = False
                    End If
                Case "ACABADOS"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.accesoAcabados = True
                    Else
                        UserInfo.accesoAcabados = False
                    End If


                ' ADVERTENCIAS, GRAFICOS and SEGAUT work the other way: only NO clears the
                ' default, and any other value leaves it True.
                Case "ADVERTENCIAS"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "NO" Then
                        UserInfo.OpcionAdvertencias = False
                    End If

                Case "GRAFICOS"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "NO" Then
                        UserInfo.OpcionGraficosInforme = False
                    End If

                Case "SEGAUT"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "NO" Then
                        UserInfo.OpcionSegAutomatica = False
                    End If

                Case "PUBLIC_RED_OFICIAL"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.accesoPublicRedOficial = True
                    Else
                        UserInfo.accesoPublicRedOficial = False
                    End If
                Case "ADMIN_AREA_MANAGER"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.adminAreaManagers = True
                    Else
                        UserInfo.adminAreaManagers = False
                    End If


                Case "TEMA"
                    Dim nomTem As Array
                    ' Looks the stored name up among the Nevron ColorScheme names, and the index
                    ' of the match is cast to the enum. If no name matches, TemaActual keeps its
                    ' previous value.
                    nomTem = [Enum].GetNames(GetType(Nevron.UI.WinForm.Controls.ColorScheme))
                    For mi As Integer = 0 To UBound(nomTem)

                        If nomTem(mi).ToString = DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString Then
                            UserInfo.TemaActual = CType(mi, Nevron.UI.WinForm.Controls.ColorScheme)

                        End If
                    Next


                    ' Tema is stored and applied even when no ColorScheme name matched; the same
                    ' string is also passed as the DevExpress skin name.
                    UserInfo.Tema = DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString


                    CargarTema(UserInfo.Tema)
                    DefaultLookAndFeel1.LookAndFeel.SetSkinStyle(UserInfo.Tema)
                    ' Pb2 is placed 6 pixels down for Metropolis, 0 for VS2010 and 2 for any other
                    ' theme.
                    If UserInfo.Tema = "Metropolis" Then
                        Pb2.Top = 6
                    ElseIf UserInfo.Tema = "VS2010" Then
                        Pb2.Top = 0
                    Else
                        Pb2.Top = 2

                    End If
                Case "CANALESMARCA"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.UsarCanalesMarca = True
                    Else
                        UserInfo.UsarCanalesMarca = False
                    End If

                Case "DEFCANALES"
                    ' This value comes from the row built from usrdefcanales, so it is set per
                    ' company rather than per user.
                    UserInfo.CanalesMarca = DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString
                Case "EXPORTNOMBRECOLUMNAS"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.ExportNombreColumnas = True
                    Else
                        UserInfo.ExportNombreColumnas = False
                    End If
                Case "EXPORTINFORMACIONCUBO"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.ExportInformacionCubo = True
                    Else
                        UserInfo.ExportInformacionCubo = False
                    End If
                Case "RUTAEXPORTCADENA"
                    ' Stored as given; when the row is absent, the previous path is kept.
                    UserInfo.rutaExportacionesCadena = DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString
                Case "INFORMEREDMODIFICADA"
                    If DsOpcionesUsuario.Tables("Table").Rows(i).Item("VALOR").ToString = "YES" Then
                        UserInfo.AcessoInformeRedModificada = True
                    Else
                        UserInfo.AcessoInformeRedModificada = False
                    End If
            End Select
        Next
        ' Read from the user's VB application settings under Simmix, USUARIO, DirInformes, falling
        ' back to My Documents. This runs whatever the query returned.
        UserInfo.rutaExportacionesInformes = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
    End Sub


#End Region
End Class
