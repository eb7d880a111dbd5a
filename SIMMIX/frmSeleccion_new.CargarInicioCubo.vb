' Builds the cube's dimension selector panels for the signed-in user and resets them on demand,
' using rows fetched through WebDs.MyReader with SQL assembled from UserInfo values.
' CargarInicioCubo creates the groups first, then the items, dropping any item whose label is
' excluded by the user's access flags, and finally calls CargarGruposMarcas to add or fill the
' "Grupos de Marcas" group. LimpiarCubo clears the panels through IC before rebuilding them, so
' the two are meant to run in that order. The other two methods work on shared state: one strips
' time dimensions from the VarCubo lists, and one sets the working-day counters and returns a
' month-progress title.
Imports DevExpress.PivotGrid
Imports SIMMIX.Declaraciones
Imports SIMMIX.Procedimientos.CargarDatosCubo
Imports DevExpress.Utils.Menu
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraBars.Alerter
Imports PELRAVEL_Base
Imports DevExpress.XtraEditors

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Doubles every single quote so a value can be placed between quotes in a SQL literal, for
    ''' example O'Neil becomes O''Neil; Nothing gives an empty string.
    ''' </summary>
    Private Shared Function TextoSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Removes the quoted time dimension names from the comma-separated lists in VarCuboV, VarCuboH
    ''' and VarCuboF. Each name is removed first with its trailing comma and then bare, which covers
    ''' a name that is last in a list. For example, "'Año','Marca'" becomes "'Marca'". Names do not
    ''' match inside each other, because the quote must sit right next to the name: "'Año'" does not
    ''' match inside "'Año + Mes'".
    ''' </summary>
    Private Sub EliminarDimensionesTiempoYMedidas()
        'Si queremos eliminar las dimensiones de Tiempo al cargar los objetos
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Año + Mes',", "").Replace("'Año + Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Año / Mes',", "").Replace("'Año / Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Trimestre + Mes',", "").Replace("'Trimestre + Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Año',", "").Replace("'Año'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Mes',", "").Replace("'Mes'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Acumulado',", "").Replace("'Acumulado'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Acum. japonés',", "").Replace("'Acum. japonés'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Mes + Semana',", "").Replace("'Mes + Semana'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Semana + Dia',", "").Replace("'Semana + Dia'", "")
        VarCubo.VarCuboV = VarCubo.VarCuboV.Replace("'Dia',", "").Replace("'Dia'", "")


        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Año + Mes',", "").Replace("'Año + Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Año / Mes',", "").Replace("'Año / Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Trimestre + Mes',", "").Replace("'Trimestre + Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Año',", "").Replace("'Año'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Mes',", "").Replace("'Mes'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Acumulado',", "").Replace("'Acumulado'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Acum. japonés',", "").Replace("'Acum. japonés'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Mes + Semana',", "").Replace("'Mes + Semana'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Semana + Dia',", "").Replace("'Semana + Dia'", "")
        VarCubo.VarCuboH = VarCubo.VarCuboH.Replace("'Dia',", "").Replace("'Dia'", "")

        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Año + Mes',", "").Replace("'Año + Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Año / Mes',", "").Replace("'Año / Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Trimestre + Mes',", "").Replace("'Trimestre + Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Año',", "").Replace("'Año'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Mes',", "").Replace("'Mes'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Acumulado',", "").Replace("'Acumulado'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Acum. japonés',", "").Replace("'Acum. japonés'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Mes + Semana',", "").Replace("'Mes + Semana'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Semana + Dia',", "").Replace("'Semana + Dia'", "")
        VarCubo.VarCuboF = VarCubo.VarCuboF.Replace("'Dia',", "").Replace("'Dia'", "")

        ' When the removed name was last, its comma is left behind. For example, "'Marca','Año'"
        ' becomes "'Marca',", and TrimEnd cuts the trailing comma.
        VarCubo.VarCuboV = VarCubo.VarCuboV.TrimEnd(","c)
        VarCubo.VarCuboH = VarCubo.VarCuboH.TrimEnd(","c)
        VarCubo.VarCuboF = VarCubo.VarCuboF.TrimEnd(","c)

        ' The measures list is emptied entirely rather than filtered.
        VarCubo.VarCuboM = ""

    End Sub

    ''' <summary>
    ''' Runs two queries and builds a title such as "Incto. &lt;month&gt; dia 11 de 21 " (with a
    ''' trailing space). As side effects it sets fechaUltimaMat, Funciones.diasTranscurridos,
    ''' Funciones.diasFaltan and diasTotales. Any exception is swallowed, so the caller gets an
    ''' empty string if anything fails before the title is built.
    ''' </summary>
    Private Function CalcularTituloReport() As String

        Dim tituloFantasia As String = ""
        Dim sql As String = ""
        Dim informacion As New DataSet
        Try
            '+++++++++++++++++++++++++++++++++++++
            'Obtenemos la última fecha de matriculación.
            sql = "SELECT Max(fecha) AS dia, "
            sql = sql & "Year(Max(fecha)) AS año, "
            sql = sql & "Month(Max(fecha)) AS mes "
            sql = sql & "FROM matrix_asm m "
            ' Only rows with MMES above zero count towards the latest date, and Year and Month are
            ' taken from that same maximum.
            sql = sql & "WHERE MMES > 0 "

            informacion = WebDs.MyReader(sql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
            If informacion.Tables("Table").Rows.Count > 0 Then
                ' The value passes through a short date string, so only the day part of the latest
                ' date is kept in fechaUltimaMat. Its Year, Month and Day are then read to build
                ' hasta.
                fechaUltimaMat = Convert.ToDateTime(informacion.Tables("Table").Rows(0)!dia.ToString()).ToShortDateString()

                Dim año As Integer = Convert.ToInt32(informacion.Tables("Table").Rows(0)!año.ToString)
                Dim mes As Integer = Convert.ToInt32(informacion.Tables("Table").Rows(0)!mes.ToString)

                Dim primerDia As New Date(año, mes, 1)
                ' Adding one month to day 1 and stepping back one day gives the month's last day,
                ' for example day 28 when mes is 2 in a non-leap year.
                Dim ultimoDia As Date = primerDia.AddMonths(1).AddDays(-1)

                ' Builds a yyyyMMdd literal by hand with zero padding, for example month 3 and day
                ' 5 give the suffix "0305".
                Dim desde As String = primerDia.Year.ToString & primerDia.Month.ToString.PadLeft(2, "0"c) & primerDia.Day.ToString.PadLeft(2, "0"c)
                Dim hastaFinMes As String = ultimoDia.Year.ToString & ultimoDia.Month.ToString.PadLeft(2, "0"c) & ultimoDia.Day.ToString.PadLeft(2, "0"c)

                ' hasta stops at the latest registration date, while hastaFinMes runs to the end
                ' of the month. The first range counts the days already worked and the second
                ' counts the whole month.
                Dim hasta As String = fechaUltimaMat.Year.ToString & fechaUltimaMat.Month.ToString.PadLeft(2, "0"c) & fechaUltimaMat.Day.ToString.PadLeft(2, "0"c)

                '-------------------------------------------------------------------------------
                'Conseguimos el nombre de las provincias seleccionadas:
                Dim provincias As String = VarTerritorio.Var_Provincia
                'Solo si no están todas las provincias...
                If provincias = "" AndAlso Dev_LstProvincia.Items.Count < 52 Then
                    ' Runs only when no province filter is set and the list has fewer than 52
                    ' entries. It joins the first two characters of each entry, for example "28
                    ' Madrid" and "08 Barcelona" give "28,08".
                    For i As Integer = 0 To Dev_LstProvincia.Items.Count - 1
                        If provincias.Length > 0 Then
                            provincias = provincias & ","
                        End If
                        provincias = provincias & Dev_LstProvincia.Items(i).ToString.Substring(0, 2)
                    Next
                End If
                '+++++++++++++++++++++++++++++++++++++
                'Obtenemos el número de dt's del mes y el número de df's
                sql = "Select round(AVG(dt * 1.0),0) as mediaDt, "
                ' Subquery a sums working days per province up to hasta, and subquery b sums them
                ' up to the month's end; the two are joined by province. The "* 1.0" makes the
                ' averages decimal before rounding. For example, provinces with 10 and 12 elapsed
                ' days and totals of 20 and 22 give mediaDt 11, mediaDf 10 and mediaTotal 21.
                sql &= "round(Avg((b.dtotales - a.dt)* 1.0),0) AS mediaDf, "
                sql &= "round(avg(b.dtotales * 1.0),0) as mediaTotal "
                sql &= "from ("
                sql &= "SELECT idprov, Sum(laborable) AS dt "
                sql &= "FROM [administracionOnline].dbo.diaslaborables "
                sql &= "WHERE fecha BETWEEN '" & desde & "' AND '" & hasta & "' "
                ' The IN filter is added only when a province list exists; an empty list means
                ' every province takes part.
                If provincias <> "" Then
                    sql &= "and IDPROV in (" & provincias & ")"
                End If
                sql &= "GROUP BY idprov) a, "
                sql &= "("
                sql &= "SELECT idprov, Sum(laborable) AS dtotales "
                sql &= "FROM [administracionOnline].dbo.diaslaborables "
                sql &= "WHERE fecha BETWEEN '" & desde & "' AND '" & hastaFinMes & "' "
                If provincias <> "" Then
                    sql &= "and IDPROV in (" & provincias & ") "
                End If
                sql &= "GROUP BY idprov) b "
                sql &= "where a.IDPROV = b.IDPROV "

                informacion.Clear()
                informacion = WebDs.MyReader(sql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
                ' An aggregate without GROUP BY always returns one row. If no provinces join, the
                ' averages are NULL, CInt fails, and the Catch leaves the title empty.
                If informacion.Tables(0).Rows.Count > 0 Then
                    Funciones.diasTranscurridos = CInt(informacion.Tables(0).Rows(0)!mediaDt)
                    Funciones.diasFaltan = CInt(informacion.Tables(0).Rows(0)!mediaDf)
                    diasTotales = CInt(informacion.Tables(0).Rows(0)!mediaTotal)
                    ' Uses diasTranscurridos as the day reached and diasTotales as the month
                    ' length, both rounded averages across the selected provinces.
                    tituloFantasia = "Incto. " & Funciones.GetMesName(fechaUltimaMat.Month) & " dia " & Funciones.diasTranscurridos & " de " & diasTotales & " "
                End If
            End If
        Catch ex As Exception
            'Utilizan este proceso sin el formulario y esto funciona mal.
        End Try
        '+++++++++++++++++++++++++++++++++++++
        Return tituloFantasia
    End Function

    '==============================================================================================

    Private Sub BarBtnLiberar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnLiberar.ItemClick

        ' The toolbar button simply rebuilds the selector panels from scratch.
        LimpiarCubo()


    End Sub

    ''' <summary>
    ''' Clears every panel before reloading so that groups and items are not added twice. DoEvents
    ''' lets the form process pending messages before the cube is collapsed. The wait cursor is
    ''' reset at the end, but only if no call throws first.
    ''' </summary>
    Private Sub LimpiarCubo()

        Cursor.Current = Cursors.WaitCursor

        IC.LimpiarTodosPaneles()

        CargarInicioCubo()

        Habilitar_Deshabilitar_PantallaSeleccion()

        Application.DoEvents()

        IC.ColapsarCubo()

        Cursor.Current = Cursors.Default

    End Sub

    Public Sub CargarInicioCubo()
        ' Clearing ultimaConsulta makes the next query start from an empty previous state.
        ultimaConsulta = ""

        Dim inicio As InicioCubo = IC

        ' Selects the user's groups, matched on iduser, passuser, product and bbdd, and ordered by
        ' dom and posgrp, so the panels receive the groups in that order.
        Dim sqlGrp As String = "SELECT u.posgrp, u.dom, u.idgrp, u.grpexpand, g.grupo" _
                     & " FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.gruposdims g" _
                     & " WHERE(u.dom = g.dom And u.idgrp = g.idgrp AND u.iduser='" & TextoSql(UserInfo.IdUser) _
                     & "' AND u.passuser='" & TextoSql(UserInfo.PassUser) & "' AND u.product='" & TextoSql(UserInfo.Product) _
                     & "' AND u.bbdd='" & TextoSql(UserInfo.DataBase) _
                     & "') GROUP BY u.posgrp, u.dom, u.idgrp, u.grpexpand,g.grupo" _
                     & " ORDER BY dom, posgrp"

        Dim informacion As New DataSet
        informacion = WebDs.MyReader(sqlGrp, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

        If informacion.Tables("Table").Rows.Count > 0 Then

            For i As Integer = 0 To informacion.Tables("Table").Rows.Count - 1

                ' Passes the columns dom (1), grupo (4) and grpexpand (3), in that order.
                inicio.CrearGrupoDentroPanel(informacion.Tables("Table").Rows(i).Item(1).ToString, informacion.Tables("Table").Rows(i).Item(4).ToString, informacion.Tables("Table").Rows(i).Item(3).ToString)

            Next

        End If

        ' The CASE replaces generic network and segment names with the user's own labels from
        ' nivelesRed, Segm3 and Segm4. Because of this, the filters below compare rows against
        ' those labels rather than the generic names. Rows come ordered by itemdom, posgrp and
        ' itemposgrp, which sets their order inside each group.
        Dim sqlItms As String = "SELECT itemdom,posgrp,itemindex,itemiconindex,d.iddimmed, isnull(itemttag,'') as t," _
                                & "dimmed=case when dimmed='Id Area Manager' then '" & TextoSql(UserInfo.nivelesRed.Nivel1_Id) & "' " _
                                & " When dimmed='Area Manager' then '" & TextoSql(UserInfo.nivelesRed.Nivel1) & "' " _
                                & " When dimmed='Id Zona' then '" & TextoSql(UserInfo.nivelesRed.Nivel2_Id) & "' " _
                                & "  When dimmed='Zona' then '" & TextoSql(UserInfo.nivelesRed.Nivel2) & "' " _
                                & "  When dimmed='Concesión' then '" & TextoSql(UserInfo.nivelesRed.Nivel3) & "' " _
                                & " when dimmed='ID Concesión' then '" & TextoSql(UserInfo.nivelesRed.Nivel3_Id) & "' " _
                                & "  when dimmed='Cod Concesión' then '" & TextoSql(UserInfo.nivelesRed.Nivel3_Cod) & "' " _
                                & "  when dimmed='Cod-Concesión' then '" & TextoSql(UserInfo.nivelesRed.Nivel3_DimConc) & "' " _
                                & "  when dimmed='Puntos de Venta' then '" & TextoSql(UserInfo.nivelesRed.Nivel4) & "' " _
                                & "  when dimmed='ID Punto de Venta' then '" & TextoSql(UserInfo.nivelesRed.Nivel4_Id) & "' " _
                                & "  when dimmed='Cod Punto de Venta' then '" & TextoSql(UserInfo.nivelesRed.Nivel4_Cod) & "' " _
                                & "  when dimmed='Cod-Pto.Venta' then '" & TextoSql(UserInfo.nivelesRed.Nivel4_DimConc) & "' " _
                                & "  when dimmed='Segmento3' then '" & TextoSql(UserInfo.Segm3) & "' " _
                                & "  when dimmed='Segmento4' then '" & TextoSql(UserInfo.Segm4) & "' " _
                                & "  else dimmed end,itemposgrp" _
                                & " FROM administracionOnline.dbo.usrGrpdimsmedsOnline u, administracionOnline.dbo.dimsmeds d" _
                                & " WHERE u.dom = d.dom And u.iddimmed = d.iddimmed And u.iduser='" & TextoSql(UserInfo.IdUser) _
                                & "' AND u.passuser='" & TextoSql(UserInfo.PassUser) & "' AND u.product='" & TextoSql(UserInfo.Product) _
                                & "' AND u.bbdd='" & TextoSql(UserInfo.DataBase) _
                                & "' AND d.producto='" & TextoSql(UserInfo.Product) _
                                & "' AND VERSION<='" & frmPass_new.versionSIMMIX _
                                & "' GROUP BY itemdom, posgrp, itemindex, itemiconindex, d.iddimmed, itemttag,dimmed,itemposgrp" _
                                & " ORDER BY itemdom, posgrp, itemposgrp"
        informacion.Tables.Clear()
        informacion = WebDs.MyReader(sqlItms, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)
        If informacion.Tables("Table").Rows.Count > 0 Then

            For i As Integer = 0 To informacion.Tables("Table").Rows.Count - 1
                ' crear starts True, and every rule below can only set it to False. An item is
                ' created only if no rule excludes it, so the order of the rules does not change
                ' the result.
                Dim crear As Boolean = True

                ' With provincial breakdown enabled, the municipality and postcode dimensions stay
                ' only when desgloseMuniCp is true. Network dimensions are hidden when the user is
                ' not in a network or idRed is "0".
                If UserInfo.desgloseProvincial = True Then
                    'Las dimensiones geográficas dependerán de los desgloses del cliente.
                    If UserInfo.desgloseMuniCp = False Then
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Municipio" Then
                            'Solo en el caso de no tener el desglose de Muni-Cp mostramos el de Muni.
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Cp" Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Municipio-Cp" Then
                            crear = False
                        End If
                    End If

                    ' These comparisons use the renamed labels that the CASE produced, so each row
                    ' is matched after the renaming.
                    If UserInfo.redes = False OrElse (UserInfo.redes = True AndAlso UserInfo.idRed = "0") Then
                        'Si el usuario está en redes y está contratado madre/hija
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Región" Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel1 Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel1_Id Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel2 Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel2_Id Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel3 Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel3_Id Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel3_Cod Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel3_DimConc Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4 Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4_Id Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4_Cod Then
                            crear = False
                        End If
                        If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4_DimConc Then
                            crear = False
                        End If
                    End If
                Else
                    ' Without provincial breakdown, Región, Provincia, Municipio, Municipio-Cp, Cp
                    ' and the listed network labels are hidden. The Nivel3 Id, Cod and DimConc
                    ' variants are not checked in this branch, and the Nivel4 variants are handled
                    ' only by the PuntosVenta rule below.
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Región" Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel1 Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel1_Id Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel2 Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel2_Id Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel3 Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4 Then
                        crear = False
                    End If

                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Provincia" Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Municipio" Then
                        'Solo en el caso de no tener el desglose le quitamos el Muni.
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Municipio-Cp" Then
                        'Solo en el caso de no tener el desglose le quitamos el Muni.
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Cp" Then
                        'Solo en el caso de no tener el desglose le quitamos el Cp.
                        crear = False
                    End If

                End If


                ' Applies in both branches: without point-of-sale access, all four Nivel4 labels
                ' are removed.
                If UserInfo.PuntosVenta = False Then
                    ' Si el usuario NO tiene acceso a los puntos de Venta.
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4 Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4_Id Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4_Cod Then
                        crear = False
                    End If
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.nivelesRed.Nivel4_DimConc Then
                        crear = False
                    End If
                End If

                If UserInfo.accesoAcabados = False Then
                    'Si el usuario NO tiene acceso a los acabados.
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Acabado" Then
                        crear = False
                    End If
                End If
                If UserInfo.accessSegm3 = False Then
                    'Si el usuario NO tiene acceso a los segmentos 3.
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.Segm3 Then
                        crear = False
                    End If
                End If
                If UserInfo.accessSegm4 = False Then
                    'Si el usuario NO tiene acceso a los segmentos 4.
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = UserInfo.Segm4 Then
                        crear = False
                    End If
                End If

                ' And evaluates both sides, so the Substring runs even when the access flag is
                ' true. UserInfo.Product therefore needs at least three characters here.
                If UserInfo.accessTipoMatServicio = False And UserInfo.Product.Substring(0, 3) = "2wm" Then
                    'Si el usuario NO puede acceder a TipoMatricula ni a Servicio.
                    If informacion.Tables("Table").Rows(i)("dimmed").ToString = "Tipo Matricula" Or informacion.Tables("Table").Rows(i)("dimmed").ToString = "Servicio" Then
                        crear = False
                    End If
                End If

                If crear = True Then
                    ' Passes the columns itemdom (0), posgrp (1), itemindex (2), itemiconindex
                    ' (3), the renamed dimmed (6) and the tag t (5), in that order.
                    inicio.CrearItemDentroGrupo(informacion.Tables("Table").Rows(i).Item(0).ToString, informacion.Tables("Table").Rows(i).Item(1).ToString, informacion.Tables("Table").Rows(i).Item(2).ToString, informacion.Tables("Table").Rows(i).Item(3).ToString, informacion.Tables("Table").Rows(i).Item(6).ToString, informacion.Tables("Table").Rows(i).Item(5).ToString)
                End If
            Next

        End If


        inicio = Nothing

        ' Runs last so that GrpSelectoresDimensiones already holds every group created above when
        ' the brand groups are added.
        CargarGruposMarcas()

    End Sub
    ''' <summary>
    ''' Adds one item per distinct brand group name the user has. It either creates a "Grupos de
    ''' Marcas" group at the end of the selector panel or fills the existing one. Each item gets a
    ''' numeric index and the indexes of its sibling items. UserInfo.GruposMarcas is rebuilt as a
    ''' quoted, comma-separated list of the names, and it stays empty when the user has none.
    ''' </summary>
    Private Sub CargarGruposMarcas()
        Dim DataAdapter As New SqlClient.SqlDataAdapter
        Dim i As Integer
        Dim informacion As New DataSet
        UserInfo.GruposMarcas = ""
        Dim listaItemsindex As String = "" 'abiertos
        Dim listaItemsindexC As String 'cerrados
        Dim gpoMarcas As Boolean = False
        Dim posGpoMarcas As Integer
        Dim IPanelCambiado As Integer

        For i = 0 To IC.GrpSelectoresDimensiones.Count - 1

            If IC.GrpSelectoresDimensiones(i).Name = "Grupos de Marcas" Then
                gpoMarcas = True
                ' Stores the position minus one, so posGpoMarcas + 1 later points back to the
                ' group's own position.
                posGpoMarcas = i - 1
            End If
        Next


        Dim sql As String = "select distinct nombregrupo from administracionOnline.dbo.usrGruposmarcasOnline u where u.IdUser='" & TextoSql(UserInfo.IdUser) _
        & "' and u.PassUser='" & TextoSql(UserInfo.PassUser) & "' and u.Product='" & TextoSql(UserInfo.Product) _
        & "' and u.BbDd='" & TextoSql(UserInfo.DataBase) & "'"

        informacion.Tables.Clear()

        informacion = WebDs.MyReader(sql, True, "YOUR_WEBDS_KEY", "Table", UserInfo.DataBase)

        If informacion.Tables("Table").Rows.Count > 0 Then
            If gpoMarcas = False Then
                ' After this call the new group is the last one. Count - 1 is its position, and
                ' (Count - 2) * 100 is the base for its item indexes.
                IC.CrearGrupoDentroPanel(InicioCubo.Panel.SelectorDimensiones, "Grupos de Marcas", False)

                'Prepara en Cadena todos los indexes abiertos

                For i = 0 To informacion.Tables("Table").Rows.Count - 1
                    ' For example, with 6 groups after creation and three brands, the indexes are
                    ' 401, 402 and 403, and the list is "401,402,403,".
                    listaItemsindex = listaItemsindex & (IC.GrpSelectoresDimensiones.Count - 2) * 100 + (i + 1) & ","
                Next

                If informacion.Tables("Table").Rows.Count > 0 Then
                    For i = 0 To informacion.Tables("Table").Rows.Count - 1
                        ' Each item receives the list without its own index. For 402 that is
                        ' "401,403," and the last character is then cut. With a single brand, the
                        ' list would be empty, so the item's own index is used instead, which
                        ' keeps Substring from failing.
                        Dim itemindexCerrado As Long = CLng((IC.GrpSelectoresDimensiones.Count - 2) * 100 + (i + 1))
                        listaItemsindexC = Replace(listaItemsindex, itemindexCerrado & ",", "")
                        If listaItemsindexC = "" Then
                            listaItemsindexC = itemindexCerrado & ","
                        End If
                        IC.CrearItemDentroGrupo(InicioCubo.Panel.SelectorDimensiones, (IC.GrpSelectoresDimensiones.Count - 1), itemindexCerrado, itemindexCerrado, informacion.Tables("Table").Rows(i)(0), listaItemsindexC.Substring(0, listaItemsindexC.Length - 1))
                        UserInfo.GruposMarcas = UserInfo.GruposMarcas & "'" & TextoSql(informacion.Tables("Table").Rows(i)(0).ToString()) & "',"

                    Next

                    UserInfo.GruposMarcas = UserInfo.GruposMarcas.Substring(0, UserInfo.GruposMarcas.Length - 1)
                End If
            Else

                ' When the group already exists, the index is posGpoMarcas * 100 + (i + 1) plus
                ' the current group count. For example, a group at position 3 with 6 groups gives
                ' 207, 208 and so on.
                IPanelCambiado = IC.GrpSelectoresDimensiones.Count

                'Prepara en Cadena todos los indexes abiertos
                For i = 0 To informacion.Tables("Table").Rows.Count - 1
                    listaItemsindex = listaItemsindex & CDbl(CStr(posGpoMarcas * 100 + (i + 1))) + IPanelCambiado & ","
                Next


                For i = 0 To informacion.Tables("Table").Rows.Count - 1
                    Dim itemindexCerrado As Long = CLng(CDbl(CStr(posGpoMarcas * 100 + (i + 1))) + IPanelCambiado)
                    listaItemsindexC = Replace(listaItemsindex, itemindexCerrado & ",", "")
                    ' In this branch the sibling list is passed with its trailing comma, and with
                    ' a single brand it is passed as an empty string.
                    IC.CrearItemDentroGrupo(InicioCubo.Panel.SelectorDimensiones, (posGpoMarcas + 1), itemindexCerrado, itemindexCerrado, informacion.Tables("Table").Rows(i)(0), listaItemsindexC)
                    UserInfo.GruposMarcas = UserInfo.GruposMarcas & "'" & TextoSql(informacion.Tables("Table").Rows(i)(0).ToString()) & "',"

                Next
                ' Reached only when at least one row exists, so there is always a trailing comma
                ' to cut.
                UserInfo.GruposMarcas = UserInfo.GruposMarcas.Substring(0, UserInfo.GruposMarcas.Length - 1)


            End If
        End If

    End Sub


End Class
