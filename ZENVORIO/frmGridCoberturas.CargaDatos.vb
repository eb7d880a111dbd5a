Imports System.Runtime.InteropServices

Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports PELRAVEL_Base


Partial Public Class frmGridCoberturas

    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a readable territory label from opcionTerritorio and listaIds, then loads the data.
    ''' CargarTablaCps must run before CargarGrid because CalcularLista reads MyCPs.
    ''' CargarListaMarcas must also come first because CargarGrid puts listaMarcas into its SQL.
    ''' </summary>
    Private Sub frmGridCoberturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormsOpen.GridCoberturas = True

        seleccion = ""

        ' territorio always receives every matched name. BtnConcesion.Caption may instead show a
        ' short "Varias ..." text when many items are chosen.
        Dim territorio As String = ""

        Select Case opcionTerritorio

            Case 0  'España

                ' An empty listaIds, or one that contains all three ids, means the whole country.
                ' For example, "0,1,2" or "" both give "España" on the caption and in territorio.
                If (listaIds.Contains("0") AndAlso listaIds.Contains("1") AndAlso listaIds.Contains("2")) OrElse listaIds = "" Then

                    BtnConcesion.Caption = "España"
                    territorio += "España"

                Else

                    ' The caption starts empty so each chosen part can be appended with a comma
                    ' only between items. For example, listaIds "0,2" gives "Península y
                    ' Baleares,Ceuta y Melilla".
                    BtnConcesion.Caption = ""

                    If listaIds.Contains("0") Then
                        BtnConcesion.Caption = "Península y Baleares"
                        territorio += "Península y Baleares"
                    End If

                    If listaIds.Contains("1") Then
                        If BtnConcesion.Caption <> "" Then BtnConcesion.Caption &= ","
                        BtnConcesion.Caption &= "Canarias"

                        If territorio <> "" Then territorio &= ","
                        territorio += "Canarias"
                    End If

                    If listaIds.Contains("2") Then
                        If BtnConcesion.Caption <> "" Then BtnConcesion.Caption &= ","
                        BtnConcesion.Caption &= "Ceuta y Melilla"

                        If territorio <> "" Then territorio &= ","
                        territorio += "Ceuta y Melilla"
                    End If
                End If


            Case 1  'Provincias

                ' Splitting an empty listaIds still yields one empty element, so aLista.Length is
                ' 1 and that element simply finds no row.
                Dim aLista() As String = listaIds.Split(","c)

                ' IdProv comes back as two characters, so 8 becomes "08". The ids in listaIds must
                ' be in that same form for the Select filter below to find them.
                Dim strSql As String = "select RIGHT('00' + CONVERT(VARCHAR(2), IdProv), 2) as IdProv,provincia " &
                                       "from [administracionOnline].dbo.ProvinciasDefaultOnline " &
                                       "where idProv < 53 " &
                                       "order by 1 "
                Dim MyProvs As New DataSet
                MyProvs = WebDs.MyReader(strSql, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

                ' With up to five provinces, the caption lists their names. With six or more, it
                ' shows a fixed text, while territorio still gets every name. Ids with no matching
                ' row add nothing to either.
                If aLista.Length < 6 Then

                    BtnConcesion.Caption = ""

                    For i As Integer = 0 To aLista.Length - 1

                        ' DataTable.Select compares IdProv as text, so the id must match the
                        ' padded value exactly.
                        Dim aProv() As DataRow = MyProvs.Tables("Table").Select("IdProv = '" & aLista(i).ToString & "'")
                        If aProv.Length > 0 Then

                            If BtnConcesion.Caption <> "" Then BtnConcesion.Caption &= ","
                            BtnConcesion.Caption &= aProv(0).Item("provincia").ToString

                            ' territorio uses ", " as separator, while the caption uses ","
                            ' without a space.
                            If territorio <> "" Then territorio &= ", "
                            territorio &= aProv(0).Item("provincia").ToString

                        End If

                    Next

                Else
                    BtnConcesion.Caption = "Varias provincias..."

                    For i As Integer = 0 To aLista.Length - 1

                        Dim aProv() As DataRow = MyProvs.Tables("Table").Select("IdProv = '" & aLista(i).ToString & "'")
                        If aProv.Length > 0 Then

                            If territorio <> "" Then territorio &= ", "
                            territorio &= aProv(0).Item("provincia").ToString

                        End If
                    Next

                End If


            Case 2  'Zonas

                Dim aLista() As String = listaIds.Split(","c)

                ' The inner query is compared with "=", so Cobertura_Marcas_PV must hold a single
                ' distinct non-null id_red, or the statement fails and nothing is loaded.
                Dim strSql As String = "select IDZONA,NOMBRE " &
                                       "from zona_redes_7 " &
                                       "where ID_RED = (select distinct id_red " &
                                                       "from Cobertura_Marcas_PV " &
                                                       "where id_red is not null) "
                Dim MyZons As New DataSet
                MyZons = WebDs.MyReader(strSql, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

                ' Zones follow the same rule as provinces: names for up to five, "Varias zonas..."
                ' for six or more.
                If aLista.Length < 6 Then

                    BtnConcesion.Caption = ""

                    For i As Integer = 0 To aLista.Length - 1

                        Dim aProv() As DataRow = MyZons.Tables("Table").Select("IDZONA = '" & aLista(i).ToString & "'")
                        If aProv.Length > 0 Then

                            If BtnConcesion.Caption <> "" Then BtnConcesion.Caption &= ","
                            BtnConcesion.Caption &= aProv(0).Item("NOMBRE").ToString

                            If territorio <> "" Then territorio &= ", "
                            territorio &= aProv(0).Item("NOMBRE").ToString

                        End If

                    Next

                Else
                    BtnConcesion.Caption = "Varias zonas..."

                    For i As Integer = 0 To aLista.Length - 1

                        Dim aProv() As DataRow = MyZons.Tables("Table").Select("IDZONA = '" & aLista(i).ToString & "'")
                        If aProv.Length > 0 Then

                            If territorio <> "" Then territorio &= ", "
                            territorio &= aProv(0).Item("NOMBRE").ToString

                        End If
                    Next

                End If


            Case 3  'Concesiones

                Dim aLista() As String = listaIds.Split(","c)

                Dim strSql As String = "select IDCONCESION,NOMBRE " &
                                       "from concesion_redes_7 " &
                                       "where ID_RED = (select distinct id_red " &
                                                       "from Cobertura_Marcas_PV " &
                                                       "where id_red is not null) " &
                                       "order by 2 "
                Dim MyZons As New DataSet
                MyZons = WebDs.MyReader(strSql, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

                ' For concessions the limit is 2. Only a single concession is named on the
                ' caption, and two or more show "Varias concesiones...".
                If aLista.Length < 2 Then

                    BtnConcesion.Caption = ""

                    For i As Integer = 0 To aLista.Length - 1

                        Dim aProv() As DataRow = MyZons.Tables("Table").Select("IDCONCESION = '" & aLista(i).ToString & "'")
                        If aProv.Length > 0 Then

                            If BtnConcesion.Caption <> "" Then BtnConcesion.Caption &= ","
                            BtnConcesion.Caption &= aProv(0).Item("NOMBRE").ToString

                            If territorio <> "" Then territorio &= ", "
                            territorio &= aProv(0).Item("NOMBRE").ToString

                        End If

                    Next

                Else
                    BtnConcesion.Caption = "Varias concesiones..."

                    For i As Integer = 0 To aLista.Length - 1

                        Dim aProv() As DataRow = MyZons.Tables("Table").Select("IDCONCESION = '" & aLista(i).ToString & "'")
                        If aProv.Length > 0 Then

                            If territorio <> "" Then territorio &= ", "
                            territorio &= aProv(0).Item("NOMBRE").ToString

                        End If
                    Next

                End If

        End Select

        ' seleccion holds the period, the channels when there are any, and the territory on a
        ' second line. An example is "Periodo: d1 - d2 / Canales: 1,2" followed by a line
        ' "Territorio: Canarias".
        seleccion = "Periodo: " & desde & " - " & hasta
        If canales.Length > 0 Then seleccion &= " / Canales: " & canales
        If territorio <> "" Then seleccion &= vbCrLf & "Territorio: " & territorio

        ' Order matters: postcodes, then brands, then the grid query that depends on both.
        CargarTablaCps()
        CargarListaMarcas()

        CargarGrid()

    End Sub

    Private Sub BarBtnCerrar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarBtnCerrar.ItemClick
        ' Dispose is called right after Close, so nothing on this form should be used once the
        ' button has been handled.
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Builds one SQL batch that computes coverage population and sales per brand and radius, runs
    ''' it, and hands the result to RecargarGrid.
    ''' </summary>
    Private Sub CargarGrid()
        Try
            Dim listacps As String = ""

            listacps = CalcularLista()
            ' Nothing means CalcularLista failed and has already shown its message. An empty
            ' string means no postcode filter.
            If listacps Is Nothing Then Exit Sub

            Dim strFiltro As String = ""
            Dim strTemp As String = ""
            ' A non-empty list is copied into temporary table #t. strFiltro then limits CP_END to
            ' those postcodes, and later lines reuse the same filter on the sales subqueries.
            If listacps <> "" Then
                strTemp = "SELECT DISTINCT CPOST INTO #t " &
                          "FROM administracionOnline.dbo.territorio_7 " &
                          "where cpost in (" & listacps & ") "
                strFiltro = "where CP_END in (select cpost from #t) "
            End If


            Dim strSql As String = ""
            Dim dsGridSlicers As New DataSet

            strSql = "DECLARE @totpoblacion INT "
            strSql += "DECLARE @mercado int "

            If strTemp.Length > 0 Then strSql += strTemp

            'En la union de las tablas, les añadimos un filtro
            'para asegurarnos de que la marca de la tabla GEO redes es distinta de la marca PV, ya que si no
            'incluiria los datos dos veces
            strSql += "select * "
            ' #datosCob combines two sources: the PV table's rows for the GeoRedes brand on this
            ' network, and every other brand from the GeoRedes table. Because of select * with
            ' union all, both tables must have the same column layout.
            strSql += "into #datosCob "
            strSql += "from Cobertura_Marcas_PV "
            strSql += "where marca = '" & UserInfo.nombreGeoRedes.Replace("'", "''") & "' "
            strSql += " and id_red=" & idRed & " "
            strSql += "union all "
            strSql += "select * "
            strSql += "from Cobertura_Marcas_GeoRedes "
            strSql += "where marca <> '" & UserInfo.nombreGeoRedes.Replace("'", "''") & "' "

            ' Coverage is first reduced to one row per brand and postcode. Their populations are
            ' then summed and divided by the number of brands to give the average population per
            ' brand. For example, brands covering 1000 and 3000 give @totpoblacion 2000.
            strSql += "SELECT @totpoblacion = Sum(población)/COUNT(distinct marca) "
            strSql += "FROM   (SELECT marca, "
            strSql += "cp_end, "
            strSql += "Min(radio) AS radio, "
            strSql += "Avg(poblacion_end) AS población "
            strSql += "FROM #datosCob "
            If strFiltro.Length > 0 Then strSql += strFiltro
            strSql += "GROUP  BY marca, "
            strSql += "cp_end) a "
            ' Each result row is one brand and radius. With @totpoblacion 2000, a brand population
            ' of 500 gives por 25.0. Sales of 30 against a brand market of 120 give porMercado
            ' 25.0.
            strSql += "SELECT t1.marca, "
            strSql += "t1.radio, "
            strSql += "Sum(t1.población)                         AS población, "
            strSql += "Sum(t1.población) * 100.0 / @totpoblacion AS por, "
            strSql += "Sum(t1.mmes)                              AS mmes, "
            ' A zero market yields 0 instead of dividing by zero.
            strSql += "case avg(t2.mercado) when 0 then 0 else Sum(t1.mmes) * 100.0 / avg(t2.mercado) end AS porMercado "
            ' t1 keeps every covered postcode, and the left join gives postcodes without sales an
            ' mmes of 0 instead of dropping them.
            strSql += "FROM   (SELECT a.*, Isnull(mmes, 0) AS mmes "
            strSql += "FROM   (SELECT marca,cp_end, "
            strSql += "Min(radio)         AS radio, "
            strSql += "Avg(poblacion_end) AS población "
            strSql += "FROM #datosCob "
            If strFiltro.Length > 0 Then strSql += strFiltro

            strSql += "GROUP  BY marca,cp_end) a "
            ' Sales postcodes are padded to five digits to match CP_END. Brand names Kia and
            ' Hyundai are renamed to the spellings used in the coverage tables so the join on
            ' MARCA succeeds.
            strSql += "LEFT JOIN (SELECT RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST, "
            strSql += "CASE A.MARCA WHEN 'Kia' THEN 'KIA MOTORS' when 'Hyundai' then 'HYUNDAI' ELSE a.MARCA "
            strSql += "END AS MARCA, "
            strSql += "Isnull(Sum(MMES), 0) AS mmes "
            strSql += "FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA "
            strSql += "FROM   matrix m,datos d "
            ' Dates are written as yyyymmdd text, with month and day padded to two digits, so
            ' month 3 becomes "03".
            strSql += "WHERE  m.FECHA >= '" & desde.Year.ToString & desde.Month.ToString.PadLeft(2, "0"c) & desde.Day.ToString.PadLeft(2, "0"c) & "' "
            strSql += "AND m.FECHA <= '" & hasta.Year.ToString & hasta.Month.ToString.PadLeft(2, "0"c) & hasta.Day.ToString.PadLeft(2, "0"c) & "' "
            strSql += "AND m.PRICARID = d.PRICARID "
            If canales.Length > 0 Then strSql += "AND m.CANALES IN (" & canales & ") "
            ' The postcode filter is reused by turning "where CP_END in (...)" into "and <padded
            ' m.CPOST> in (...)". Sales are therefore limited to the same #t postcodes.
            If strFiltro.Length > 0 Then strSql += strFiltro.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)")
            ' This line also closes derived table A. listaMarcas must be non-empty here, which
            ' CargarListaMarcas ensures when it succeeds, because it always adds the network
            ' brand.
            If listaMarcas.Length > 0 Then strSql += "AND d.MARCA IN (" & listaMarcas & ")) A "
            strSql += "GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5), "
            strSql += "CASE A.MARCA "
            strSql += "WHEN 'Kia' THEN 'KIA MOTORS' when 'Hyundai' then 'HYUNDAI' "
            strSql += "ELSE a.MARCA END) b "
            strSql += "ON b.cpost = a.CP_END "
            strSql += "AND b.MARCA = a.MARCA) t1, "
            ' t2 totals each brand's sales over the same dates, channels, postcodes and brands. It
            ' has one row per brand, so avg(t2.mercado) in the outer query is that brand's total.
            strSql += "(SELECT d.marca, "
            strSql += "Sum(mercado) AS mercado "
            strSql += "FROM   (SELECT CASE A.MARCA "
            strSql += "WHEN 'Kia' THEN 'KIA MOTORS' "
            strSql += "ELSE a.MARCA "
            strSql += "END                  AS MARCA, "
            strSql += "Isnull(Sum(MMES), 0) AS mercado "
            strSql += "FROM   (SELECT m.CPOST,m.PRICARID,m.MMES,d.MARCA "
            strSql += "FROM   matrix m,datos d "
            strSql += "WHERE  m.FECHA >= '" & desde.Year.ToString & desde.Month.ToString.PadLeft(2, "0"c) & desde.Day.ToString.PadLeft(2, "0"c) & "' "
            strSql += "AND m.FECHA <= '" & hasta.Year.ToString & hasta.Month.ToString.PadLeft(2, "0"c) & hasta.Day.ToString.PadLeft(2, "0"c) & "' "
            strSql += "AND m.PRICARID = d.PRICARID "
            If canales.Length > 0 Then strSql += "AND m.CANALES IN (" & canales & ") "
            If strFiltro.Length > 0 Then strSql += strFiltro.Replace("where", "and").Replace("CP_END", "RIGHT('00000' + CONVERT(VARCHAR(5), m.CPOST), 5)")
            If listaMarcas.Length > 0 Then strSql += "AND d.MARCA IN (" & listaMarcas & ")) A "
            strSql += "GROUP  BY RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5), "
            strSql += "CASE A.MARCA "
            strSql += "WHEN 'Kia' THEN 'KIA MOTORS' "
            strSql += "ELSE a.MARCA "
            strSql += "END) d "
            strSql += "GROUP  BY d.marca) t2 "
            ' This inner join drops any brand in t1 that has no row in t2.
            strSql += "WHERE  t1.marca = t2.marca "
            strSql += "GROUP  BY t1.marca,t1.radio "
            strSql += "ORDER  BY t1.marca,t1.radio "

            strSql += "drop table #datosCob "


            ' The grid is reloaded only when the query returns rows. An empty result leaves the
            ' grid as it was.
            MyDsGrid = WebDs.MyReader(strSql, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

            If MyDsGrid.Tables("Table").Rows.Count > 0 Then

                RecargarGrid(False)

            End If

        Catch ex As Exception
            ' Any failure while building or running the query ends here, and the grid is not
            ' reloaded.
            MessageBox.Show("Error cargando grid: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub


    ''' <summary>
    ''' Fills listaMarcas as a quoted, comma-separated SQL list and lstMarcas with the plain names.
    ''' The network brand comes first, followed by the competitor brands listed for the current
    ''' user, product and database.
    ''' </summary>
    Private Sub CargarListaMarcas()

        Dim dsMarcas As New DataSet

        Try

            ' Competitors are GeoRedes brands other than marcaRed that also appear in the user's
            ' competitor table. Single quotes in every value are doubled before being placed in
            ' the SQL.
            dsMarcas = WebDs.MyReader("Select distinct g.marca " &
                                      " from dbo.Cobertura_Marcas_GeoRedes g,administracionOnline.dbo.usrMarcasCompetenciaOnline m " &
                                      " where g.MARCA <> '" & marcaRed.Replace("'", "''") & "' and g.MARCA=m.MARCA " &
                                      " and m.iduser='" & UserInfo.IdUser.Replace("'", "''") & "' " &
                                      " and m.passuser='" & UserInfo.PassUser.Replace("'", "''") & "' " &
                                      " and m.Product='" & UserInfo.Product.Replace("'", "''") & "' " &
                                      " and m.BbDd='" & UserInfo.DataBase.Replace("'", "''") & "' " &
                                      " order by 1 ",
                                      True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

            ' listaMarcas starts empty on each call, so the network brand is always the first
            ' entry.
            listaMarcas = ""


            ' "KIA MOTORS" is written as 'Kia', the spelling CargarGrid's sales query matches in
            ' datos. For example, marcaRed "KIA MOTORS" with one competitor "X" gives "'Kia','X'".
            Select Case marcaRed
                Case "KIA MOTORS"
                    listaMarcas &= "'Kia'"
                    lstMarcas.Add("Kia")

                Case Else
                    listaMarcas &= "'" & marcaRed.Replace("'", "''") & "'"
                    lstMarcas.Add(marcaRed)
            End Select

            For i As Integer = 0 To dsMarcas.Tables("Table").Rows.Count - 1
                ' The list already holds the network brand, so every competitor is preceded by a
                ' comma.
                If listaMarcas.Length > 0 Then listaMarcas &= ","
                Select Case dsMarcas.Tables("Table").Rows(i).Item("marca").ToString
                    Case "KIA MOTORS"
                        listaMarcas &= "'Kia'"
                        lstMarcas.Add("Kia")
                    Case Else
                        listaMarcas &= "'" & dsMarcas.Tables("Table").Rows(i).Item("marca").ToString.Replace("'", "''") & "'"
                        lstMarcas.Add(dsMarcas.Tables("Table").Rows(i).Item("marca").ToString)
                End Select


            Next

        Catch ex As Exception
            MessageBox.Show("Error cargando lista de marcas: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Returns five-digit postcodes joined by commas for the chosen territory. An empty string
    ''' means no filter, and Nothing means an error was already shown.
    ''' </summary>
    Private Function CalcularLista() As String
        Dim listacps As String = ""

        Dim MydsLista As New DataSet

        Try

            ' Options 0 and 1 filter the in-memory MyCPs by the first two characters of each
            ' postcode. Options 2 and 3 ask red_redes_7 for the postcodes of the chosen zones or
            ' concessions.
            Select Case opcionTerritorio
                Case 0
                    If listaIds = "" Then
                        'no filtra
                        listacps = ""
                    Else
                        For i As Integer = 0 To MyCPs.Tables("Table").Rows.Count - 1
                            ' When "0" is chosen, every postcode whose prefix is not 35, 38, 51 or
                            ' 52 is kept. Postcodes with one of those four prefixes fall through
                            ' to the checks below.
                            If listaIds.Contains("0") AndAlso
                               MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) <> "35" AndAlso
                               MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) <> "38" AndAlso
                               MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) <> "51" AndAlso
                               MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) <> "52" Then

                                If listacps.Length > 0 Then listacps &= ","
                                listacps &= MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString
                            Else

                                ' Prefixes 35 and 38 are kept only when "1" is in listaIds. For
                                ' example, listaIds "1" keeps 35001 and skips 28001.
                                If listaIds.Contains("1") Then
                                    If MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) = "35" OrElse
                                       MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) = "38" Then
                                        If listacps.Length > 0 Then listacps &= ","
                                        listacps &= MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString
                                        ' Continue For skips the "2" check, so a postcode is never
                                        ' added twice.
                                        Continue For
                                    End If
                                End If

                                ' Prefixes 51 and 52 are kept only when "2" is in listaIds.
                                If listaIds.Contains("2") Then
                                    If MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) = "51" OrElse
                                  MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2) = "52" Then
                                        If listacps.Length > 0 Then listacps &= ","
                                        listacps &= MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString
                                    End If
                                End If

                            End If

                        Next
                    End If
                ' A postcode is kept when its two-character prefix appears in listaIds. For
                ' example, "08,28" keeps 08001 and 28005.
                Case 1

                    For i As Integer = 0 To MyCPs.Tables("Table").Rows.Count - 1
                        If listaIds.Contains(MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString.Substring(0, 2)) Then
                            If listacps.Length > 0 Then listacps &= ","
                            listacps &= MyCPs.Tables("Table").Rows(i).Item("CPOST").ToString
                        End If
                    Next

                Case 2
                    'distinct CPOST desde red_redes_7 where ID_RED = @idRed and IDZONA in (@Lista)
                    If listaIds.Length > 0 Then
                        ' Zone ids go into the IN list as written. With an empty listaIds this
                        ' branch is skipped and the result is "", meaning no filter.
                        MydsLista = WebDs.MyReader("Select distinct RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST from red_redes_7 " &
                                                   "where ID_RED = " & idRed & " " &
                                                   "and IDZONA in (" & listaIds & ")",
                                                   True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)
                        For i As Integer = 0 To MydsLista.Tables("Table").Rows.Count - 1
                            If listacps.Length > 0 Then listacps &= ","
                            listacps &= MydsLista.Tables("Table").Rows(i).Item("CPOST").ToString
                        Next
                    End If

                Case 3
                    'distinct CPOST desde red_redes_7 where ID_RED = @idRed and IDCONCESION in (@Lista)
                    If listaIds.Length > 0 Then
                        ' Same lookup as for zones, but keyed by concession ids on the same
                        ' network.
                        MydsLista = WebDs.MyReader("Select distinct RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST from red_redes_7 " &
                                                   "where ID_RED = " & idRed & " " &
                                                   "and IDCONCESION in (" & listaIds & ")",
                                                   True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)
                        For i As Integer = 0 To MydsLista.Tables("Table").Rows.Count - 1
                            If listacps.Length > 0 Then listacps &= ","
                            listacps &= MydsLista.Tables("Table").Rows(i).Item("CPOST").ToString
                        Next
                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show("Error calculando lista de códigos postales: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
            ' Returning Nothing makes CargarGrid stop without running its query.
            listacps = Nothing
        End Try

        Return listacps


    End Function

    ''' <summary>
    ''' Loads every distinct postcode, padded to five digits, into MyCPs. CalcularLista reads this
    ''' table for territory options 0 and 1.
    ''' </summary>
    Private Sub CargarTablaCps()

        Try
            ' Padding keeps the two-character prefix meaningful: 1001 becomes "01001", so
            ' Substring(0, 2) gives "01".
            Dim sSQL As String = "select distinct RIGHT('00000' + CONVERT(VARCHAR(5), CPOST), 5) AS CPOST "
            sSQL += "from administracionOnline.dbo.territorio_7 "

            MyCPs = WebDs.MyReader(sSQL, True, "YOUR_KEY_HERE", "Table", UserInfo.DataBase)

        Catch ex As Exception
            MessageBox.Show("Error cargando lista de CPs: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try
    End Sub


End Class
