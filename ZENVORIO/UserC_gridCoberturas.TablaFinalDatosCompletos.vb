Imports Mibero
Imports PELRAVEL_Base
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO.Stream
Imports System.Runtime.Remoting

Partial Public Class UserC_gridCoberturas
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds two tables from dsInicial. dsInicial.Tables(0) holds one row per brand and distance
    ''' band, with the columns marca, radio, porMercado, por, mmes and población. In the result,
    ''' Tables(0) holds each band on its own, with DBNull where a band has no data. Tables(1) holds
    ''' running totals from 5 km outward, with percentages as fractions and counts as formatted
    ''' text. Both tables have one row per brand, in the same order.
    ''' </summary>
    Private Function ConstruirTablaFinal_DatosCompletos(ByVal dsInicial As DataSet) As DataSet
        ' dsDevuelve is the only object handed back. It ends up holding exactly two tables, and
        ' nothing is added to it until both brand loops have finished. The per-band table goes in
        ' first and the cumulative table second, so the index a caller uses decides which view it
        ' reads.
        Dim dsDevuelve As New DataSet
        ' DtDatosFinales ends up with 53 columns: the brand label plus four Double columns for
        ' each of the 13 bands (5 to 60 km in steps of 5, plus the band beyond 60). It is filled
        ' first. It is then read again, row by row, as the only input for the cumulative table.
        Dim DtDatosFinales As New DataTable
        ' dtDatosFinalesConcatenado gets the same 53 column names. It can only be filled after
        ' DtDatosFinales is complete, because each of its rows is computed from the finished
        ' per-band row at the same index.
        Dim dtDatosFinalesConcatenado As New DataTable

        ' The result is read below through the table named "Table", the name passed in this call.
        Dim dtResultadoMarcasCoberturasSupL5K AS DataSet
        ' Gets the tracked competitors: distinct brands in the coverage table that this user
        ' follows, matched on user, password, product and database, excluding the user's own sales
        ' brand. Single quotes are doubled so that a value containing an apostrophe stays inside
        ' its SQL literal. "order by 1" sorts by brand name, which fixes the order of the
        ' competitor rows in both result tables.
        dtResultadoMarcasCoberturasSupL5K = WebDs.MyReader("Select distinct g.marca " & _
                                                                                " from dbo.Cobertura_Marcas_GeoRedes g,administracionOnline.dbo.usrMarcasCompetenciaOnline m " & _
                                                                                " where g.MARCA <> '" & Declaraciones.UserInfo.NombreMarcaVentas.Replace("'", "''") & "' and g.MARCA=m.MARCA " & _
                                                                                " and m.iduser='" & Declaraciones.UserInfo.IdUser.Replace("'", "''") & "' " & _
                                                                                " and m.passuser='" & Declaraciones.UserInfo.PassUser.Replace("'", "''") & "' " & _
                                                                                " and m.Product='" & Declaraciones.UserInfo.Product.Replace("'", "''") & "' " & _
                                                                                " and m.BbDd='" & Declaraciones.UserInfo.DataBase.Replace("'", "''") & "' " & _
                                                                                " order by 1 ", True, "YOUR_DATA_SERVICE_KEY", "Table", Declaraciones.UserInfo.DataBase)


        ' misMarcas collects the brand names as single-quoted text separated by commas. It starts
        ' empty so that the own brand is written without a leading separator.
        Dim misMarcas As String = ""
        ' listaOrdenMarca holds the own brand at index 0, then the competitors in the order the
        ' query returned them. The second brand loop walks it in this order, so it sets the row
        ' order of both tables. Any brand with no rows in dsInicial is simply missing from that
        ' order.
        Dim listaOrdenMarca As New List(Of String)

        ' The own brand always goes first in listaOrdenMarca, so it heads both result tables. Here
        ' "KIA" is matched ignoring case and replaced by the label "KIA MOTORS".
        Select Case Declaraciones.UserInfo.NombreMarcaVentas.ToUpper
            ' The uppercased copy is used only for this comparison. NombreMarcaVentas itself keeps
            ' its original spelling, and every later comparison and filter in the function uses
            ' that original value.
            Case "KIA"
                misMarcas &= "'" & "KIA MOTORS" & "'"
                listaOrdenMarca.Add("KIA MOTORS")
            Case Else
                ' For every sales brand other than KIA, the list entry equals NombreMarcaVentas
                ' exactly. That is what lets the later loop recognise the entry at index 0 and
                ' skip it instead of adding the own-brand row a second time.
                misMarcas &= "'" & Declaraciones.UserInfo.NombreMarcaVentas & "'"
                listaOrdenMarca.Add(Declaraciones.UserInfo.NombreMarcaVentas)
        End Select
        ' With no tracked competitors this loop does not run and the list holds only the own
        ' brand.
        For k As Integer = 0 To dtResultadoMarcasCoberturasSupL5K.Tables("Table").Rows.Count - 1
            ' misMarcas already holds the own brand, so each competitor gets a leading comma,
            ' building a list like 'A','B','C'.
            If misMarcas.Length > 0 Then misMarcas &= ","
            ' Competitor names are compared exactly, so only the spelling "KIA" becomes "KIA
            ' MOTORS".
            Select Case dtResultadoMarcasCoberturasSupL5K.Tables("Table").Rows(k)("marca").ToString
                Case "KIA"
                    misMarcas &= "'" & "KIA MOTORS" & "'"
                    ' An entry stored as "KIA MOTORS" is turned back into "KIA" by the filter in
                    ' the second brand loop. That is how this competitor's rows are still found in
                    ' dsInicial, which keys them by the short name.
                    listaOrdenMarca.Add("KIA MOTORS")
                Case Else
                    ' Each call reads the same cell again through Tables("Table").Rows(k). This
                    ' read and the one on the next line return the same text, because nothing
                    ' changes the query result inside this loop.
                    misMarcas &= "'" & dtResultadoMarcasCoberturasSupL5K.Tables("Table").Rows(k)("marca").ToString & "'"
                    ' This verbatim name is used later, with its quotes doubled, as the filter
                    ' value on dsInicial.Tables(0). A competitor therefore gets a row only if
                    ' dsInicial spells it exactly as the coverage query returned it.
                    listaOrdenMarca.Add(dtResultadoMarcasCoberturasSupL5K.Tables("Table").Rows(k)("marca").ToString)
            End Select
        Next


        ''''''''''''''''''''''''''''''COMPLETO''''''''''''''''''''''''
        DtDatosFinales.Columns.Add("MarcaCompleto", GetType(System.String))
        ' Four Double columns per band: market, population, and the percentage of each. Band
        ' values stay DBNull until a matching radio row is found.
        DtDatosFinales.Columns.Add("Merc5Completo", GetType(System.Double))
        ' The names added here are the exact keys used by the Select Case blocks and by the
        ' cumulative formulas. Using a name the table lacks raises an ArgumentException from the
        ' DataRow indexer. A rename must therefore be made in all three places at once.
        DtDatosFinales.Columns.Add("Pob5Completo", GetType(System.Double))
        ' PorcenMerc5Completo holds porMercado as it arrives, unscaled. Only the cumulative table
        ' divides by 100, so the same figure appears as 12.5 here and as 0.125 in Tables(1).
        DtDatosFinales.Columns.Add("PorcenMerc5Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob5Completo", GetType(System.Double))
        ' The 10 km band's four columns feed 12 of the 13 cumulative totals: every one from 10 km
        ' outward. The 5 km columns above feed all 13.
        DtDatosFinales.Columns.Add("Merc10Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob10Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc10Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob10Completo", GetType(System.Double))
        ' The 15 km band feeds 11 cumulative totals: 15, 20, and so on up to 60, plus the
        ' beyond-60 total. A value written to Merc15Completo is therefore counted in eleven
        ' running sums.
        DtDatosFinales.Columns.Add("Merc15Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob15Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc15Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob15Completo", GetType(System.Double))
        ' The 20 km band feeds 10 cumulative totals. Its slice is not added into the 5, 10 or 15
        ' km totals.
        DtDatosFinales.Columns.Add("Merc20Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob20Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc20Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob20Completo", GetType(System.Double))
        ' The 25 km band feeds nine totals: 25, 30, 35, 40, 45, 50, 55, 60 and beyond 60.
        DtDatosFinales.Columns.Add("Merc25Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob25Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc25Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob25Completo", GetType(System.Double))
        ' The 30 km band feeds eight totals. Leaving it DBNull lowers each of those eight by the
        ' missing slice, since the cumulative section reads a DBNull as 0.
        DtDatosFinales.Columns.Add("Merc30Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob30Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc30Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob30Completo", GetType(System.Double))
        ' The 35 km band feeds seven totals, from 35 km to the beyond-60 column.
        DtDatosFinales.Columns.Add("Merc35Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob35Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc35Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob35Completo", GetType(System.Double))
        ' The 40 km band feeds six totals: 40, 45, 50, 55, 60 and beyond 60.
        DtDatosFinales.Columns.Add("Merc40Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob40Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc40Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob40Completo", GetType(System.Double))
        ' The 45 km band feeds five totals.
        DtDatosFinales.Columns.Add("Merc45Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob45Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc45Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob45Completo", GetType(System.Double))
        ' The 50 km band feeds four totals: 50, 55, 60 and beyond 60.
        DtDatosFinales.Columns.Add("Merc50Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob50Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc50Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob50Completo", GetType(System.Double))
        ' The 55 km band feeds three totals: 55, 60 and beyond 60.
        DtDatosFinales.Columns.Add("Merc55Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob55Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc55Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob55Completo", GetType(System.Double))
        ' The 60 km band feeds two totals, its own and the beyond-60 one. It is the last band
        ' matched by a distance value rather than by "9999".
        DtDatosFinales.Columns.Add("Merc60Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("Pob60Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMerc60Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenPob60Completo", GetType(System.Double))
        ' The Mas60 columns are filled from the rows whose radio is "9999".
        DtDatosFinales.Columns.Add("MercMas60Completo", GetType(System.Double))
        ' The beyond-60 slice enters only one cumulative total, the beyond-60 column itself,
        ' because no distance band comes after it.
        DtDatosFinales.Columns.Add("PobMas60Completo", GetType(System.Double))
        DtDatosFinales.Columns.Add("PorcenMercMas60Completo", GetType(System.Double))
        ' This is the last column added, so DtDatosFinales has 53 columns from here on.
        ' dtDatosFinalesConcatenado is later given the same 53 names.
        DtDatosFinales.Columns.Add("PorcenPobMas60Completo", GetType(System.Double))


        ' Own-brand rows are selected with the sales brand name exactly as held in UserInfo,
        ' without the KIA MOTORS mapping. A row is found only if dsInicial spells the brand the
        ' same way, compared according to the table's CaseSensitive setting.
        Dim dr_nueva_linea_01_COMPLETO() As DataRow = dsInicial.Tables(0).Select("marca = '" & Declaraciones.UserInfo.NombreMarcaVentas.Replace("'", "''") & "'")


        ' If the own brand has no rows, no row is added for it, and the first row of both results
        ' is the first competitor that has data.
        If dr_nueva_linea_01_COMPLETO.Length > 0 Then
            ' The row is declared inside the If, so each call builds at most one own-brand row
            ' here. The own brand cannot appear twice through this branch.
            Dim fila_nueva_COMPLETO As DataRow
            ' NewRow gives a detached row that has the table's schema, with every Double column
            ' DBNull. Any band that no input row matches keeps that DBNull, and the cumulative
            ' section later reads it as 0.
            fila_nueva_COMPLETO = DtDatosFinales.NewRow
            ' Own-brand label taken from the data row as spelled there, not uppercased.
            fila_nueva_COMPLETO("MarcaCompleto") = dr_nueva_linea_01_COMPLETO(0)("marca").ToString

            ' One input row per band; they may arrive in any order, since each is routed by its
            ' radio value.
            For ww_COMPLETO As Integer = 0 To dr_nueva_linea_01_COMPLETO.Length - 1
                ' The band is matched on the text of radio: "5" to "60" in steps of 5, plus "9999"
                ' for beyond 60. Any other text is skipped and leaves that band's columns DBNull.
                ' If two rows share a radio value, the later one overwrites the earlier.
                Select Case dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("radio").ToString
                    ' The cases compare text. A radio held as the Integer 5 renders as "5" and
                    ' matches. A Decimal 5.0 would render as "5.0" and fall through every case,
                    ' leaving its band DBNull.
                    Case "5"
                        ' porMercado goes to PorcenMerc, por to PorcenPob, mmes to Merc and
                        ' población to Pob. Each value passes through its text form, and the
                        ' Double column converts it back on assignment. The same mapping repeats
                        ' for every band below.
                        fila_nueva_COMPLETO("PorcenMerc5Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob5Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc5Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob5Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    ' The 10 km row supplies only its own slice. No adding to the 5 km values
                    ' happens at this stage, so Merc10Completo in this table is not a running
                    ' total.
                    Case "10"
                        fila_nueva_COMPLETO("PorcenMerc10Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob10Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc10Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob10Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    ' Example: a row with radio "15" and mmes 450 sets only Merc15Completo to 450.
                    ' The 5 and 10 km columns written by earlier rows are left as they were.
                    Case "15"
                        fila_nueva_COMPLETO("PorcenMerc15Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob15Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc15Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob15Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    ' Input order does not change the result. If the 20 km row arrives before the
                    ' 5 km row, each case still writes only its own four columns.
                    Case "20"
                        fila_nueva_COMPLETO("PorcenMerc20Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob20Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc20Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob20Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "25"
                        fila_nueva_COMPLETO("PorcenMerc25Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob25Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc25Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob25Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "30"
                        fila_nueva_COMPLETO("PorcenMerc30Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob30Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc30Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob30Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "35"
                        fila_nueva_COMPLETO("PorcenMerc35Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob35Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc35Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob35Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "40"
                        fila_nueva_COMPLETO("PorcenMerc40Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob40Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc40Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob40Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "45"
                        fila_nueva_COMPLETO("PorcenMerc45Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob45Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc45Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob45Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "50"
                        fila_nueva_COMPLETO("PorcenMerc50Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob50Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc50Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob50Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    Case "55"
                        fila_nueva_COMPLETO("PorcenMerc55Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob55Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc55Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob55Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    ' "60" is the last distance case. After it only "9999" is recognised, so a
                    ' radio such as "65" or "70" is dropped without any message.
                    Case "60"
                        fila_nueva_COMPLETO("PorcenMerc60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPob60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("Merc60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("Pob60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                    ' "9999" is the only key that is not a distance; it fills the Mas60 columns.
                    Case "9999"
                        fila_nueva_COMPLETO("PorcenMercMas60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("porMercado").ToString
                        fila_nueva_COMPLETO("PorcenPobMas60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("por").ToString
                        fila_nueva_COMPLETO("MercMas60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("mmes").ToString
                        fila_nueva_COMPLETO("PobMas60Completo") = dr_nueva_linea_01_COMPLETO(ww_COMPLETO)("población").ToString
                End Select


            Next
            ' The row is added only after every band for the brand has been filled.
            DtDatosFinales.Rows.Add(fila_nueva_COMPLETO)
        End If

        ' This loop walks every entry of listaOrdenMarca, index 0 included. The own brand's row
        ' was already added above, so the test below must keep it from being built a second time.
        For w1_COMPLETO = 0 To listaOrdenMarca.Count - 1
            ' Skips the entry equal to the own-brand name, since that row was added above. The
            ' comparison is exact, case-sensitive text.
            If listaOrdenMarca(w1_COMPLETO).ToString <> Declaraciones.UserInfo.NombreMarcaVentas Then
                ' List entries carry the label "KIA MOTORS", but dsInicial rows are keyed by
                ' "KIA", so the label is mapped back before filtering. The row itself still shows
                ' the long label.
                Dim dr_nueva_linea_02_COMPLETO() As DataRow = dsInicial.Tables(0).Select("marca = '" & If(listaOrdenMarca(w1_COMPLETO).ToString = "KIA MOTORS", "KIA", listaOrdenMarca(w1_COMPLETO).ToString).Replace("'", "''") & "'")

                ' A competitor with no rows in dsInicial is left out entirely rather than shown as
                ' an empty row.
                If dr_nueva_linea_02_COMPLETO.Length > 0 Then
                    ' The row variable is declared inside the If, so each competitor gets its own
                    ' row. A competitor without data never receives a leftover row from the
                    ' previous iteration.
                    Dim fila_nueva_COMPLETO As DataRow

                    ' The new row starts with every band DBNull, so values from one competitor
                    ' cannot carry over into the next. Bands this competitor lacks stay empty here
                    ' and count as 0 in the cumulative table.
                    fila_nueva_COMPLETO = DtDatosFinales.NewRow
                    ' Competitor labels are uppercased. The own-brand label keeps the spelling
                    ' found in the data.
                    fila_nueva_COMPLETO("MarcaCompleto") = listaOrdenMarca(w1_COMPLETO).ToString.ToUpper
                    ' The filter has already limited the array to this competitor, so the loop
                    ' needs no brand check. If two rows share a radio value, the one visited later
                    ' decides that band.
                    For ww_COMPLETO As Integer = 0 To dr_nueva_linea_02_COMPLETO.Length - 1

                        ' Same band routing as for the own brand above.
                        Select Case dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("radio").ToString
                            Case "5"
                                fila_nueva_COMPLETO("PorcenMerc5Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob5Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc5Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob5Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "10"
                                fila_nueva_COMPLETO("PorcenMerc10Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob10Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc10Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob10Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "15"
                                fila_nueva_COMPLETO("PorcenMerc15Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob15Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc15Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob15Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "20"
                                fila_nueva_COMPLETO("PorcenMerc20Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob20Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc20Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob20Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "25"
                                fila_nueva_COMPLETO("PorcenMerc25Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob25Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc25Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob25Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "30"
                                fila_nueva_COMPLETO("PorcenMerc30Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob30Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc30Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob30Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "35"
                                fila_nueva_COMPLETO("PorcenMerc35Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob35Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc35Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob35Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "40"
                                fila_nueva_COMPLETO("PorcenMerc40Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob40Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc40Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob40Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "45"
                                fila_nueva_COMPLETO("PorcenMerc45Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob45Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc45Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob45Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "50"
                                fila_nueva_COMPLETO("PorcenMerc50Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob50Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc50Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob50Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "55"
                                fila_nueva_COMPLETO("PorcenMerc55Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob55Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc55Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob55Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            Case "60"
                                fila_nueva_COMPLETO("PorcenMerc60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPob60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("Merc60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("Pob60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                            ' If a competitor has no "9999" row, its Mas60 columns stay DBNull.
                            ' Its beyond-60 total in the cumulative table then equals its 60 km
                            ' total.
                            Case "9999"
                                fila_nueva_COMPLETO("PorcenMercMas60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("porMercado").ToString
                                fila_nueva_COMPLETO("PorcenPobMas60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("por").ToString
                                fila_nueva_COMPLETO("MercMas60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("mmes").ToString
                                fila_nueva_COMPLETO("PobMas60Completo") = dr_nueva_linea_02_COMPLETO(ww_COMPLETO)("población").ToString
                        End Select
                    Next
                    ' Rows.Add appends at the end, so competitor rows follow the own-brand row in
                    ' listaOrdenMarca order. Only competitors with at least one input row reach
                    ' this point.
                    DtDatosFinales.Rows.Add(fila_nueva_COMPLETO)
                End If
            End If
        Next
        ' Added first, so the per-band table is Tables(0) of the result. Neither table gets an
        ' explicit name, so callers should reach them by index.
        dsDevuelve.Tables.Add(DtDatosFinales)

        ''''''''''''''''''''''''''''CONCATENADO''''''''''''''''''''''''
        dtDatosFinalesConcatenado.Columns.Add("MarcaCompleto", GetType(System.String))
        ' Uses the same column names as the per-band table, but in a different order (percentages
        ' first) and with different types. Code that reads columns by name works on both tables;
        ' code that reads by position does not.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc5Completo", GetType(System.Double))
        ' PorcenPob5Completo here holds the 5 km population share as a fraction. For example, a
        ' per-band value of 45.12 is stored as 0.4512.
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob5Completo", GetType(System.Double))
        ' Cumulative market and population are stored as already formatted text, not numbers.
        ' Sorting, summing or exporting these columns works on strings such as "1,234" unless they
        ' are parsed back. The percentage columns stay Double.
        dtDatosFinalesConcatenado.Columns.Add("Merc5Completo", GetType(System.String))
        ' Pob5Completo is text here, while the same name is a Double in Tables(0). Code that reads
        ' both tables by name must handle the two types.
        dtDatosFinalesConcatenado.Columns.Add("Pob5Completo", GetType(System.String))
        ' The 10 km cumulative percentages cover two bands, 5 and 10.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc10Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob10Completo", GetType(System.Double))
        ' Merc10Completo here is the text of the 5 + 10 km market total. In Tables(0) the same
        ' name holds only the 10 km slice, so a column name alone does not say whether a value is
        ' a slice or a running total.
        dtDatosFinalesConcatenado.Columns.Add("Merc10Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob10Completo", GetType(System.String))
        ' The 15 km percentages here are the sum of three bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc15Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob15Completo", GetType(System.Double))
        ' Merc15Completo and Pob15Completo hold the text of three-band totals.
        dtDatosFinalesConcatenado.Columns.Add("Merc15Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob15Completo", GetType(System.String))
        ' The 20 km cumulative percentages cover four bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc20Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob20Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc20Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob20Completo", GetType(System.String))
        ' The 25 km cumulative columns sum five bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc25Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob25Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc25Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob25Completo", GetType(System.String))
        ' The 30 km cumulative columns sum six bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc30Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob30Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc30Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob30Completo", GetType(System.String))
        ' The 35 km cumulative columns sum seven bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc35Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob35Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc35Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob35Completo", GetType(System.String))
        ' The 40 km cumulative columns sum eight bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc40Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob40Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc40Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob40Completo", GetType(System.String))
        ' The 45 km cumulative columns sum nine bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc45Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob45Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc45Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob45Completo", GetType(System.String))
        ' The 50 km cumulative columns sum ten bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc50Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob50Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc50Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob50Completo", GetType(System.String))
        ' The 55 km cumulative columns sum eleven bands.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc55Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob55Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc55Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob55Completo", GetType(System.String))
        ' The 60 km cumulative columns sum all twelve distance bands, without the "9999" slice.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMerc60Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPob60Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("Merc60Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("Pob60Completo", GetType(System.String))
        ' The beyond-60 percentages sum all 13 bands, the "9999" slice included.
        dtDatosFinalesConcatenado.Columns.Add("PorcenMercMas60Completo", GetType(System.Double))
        dtDatosFinalesConcatenado.Columns.Add("PorcenPobMas60Completo", GetType(System.Double))
        ' MercMas60Completo and PobMas60Completo hold the text of the 13-band totals, the largest
        ' figures in each row.
        dtDatosFinalesConcatenado.Columns.Add("MercMas60Completo", GetType(System.String))
        dtDatosFinalesConcatenado.Columns.Add("PobMas60Completo", GetType(System.String))

        ' One cumulative row per per-band row, in the same order, so row i in both tables is the
        ' same brand.
        For kk_COMPLETO As Integer = 0 To DtDatosFinales.Rows.Count - 1
            ' The row variable is declared per iteration, so every per-band row gets a row of its
            ' own in the cumulative table.
            Dim filaCompleto As DataRow
            ' NewRow comes from dtDatosFinalesConcatenado, so the Merc and Pob columns are String
            ' here. The text from FormatNumber is stored as it is, with no conversion back to a
            ' number.
            filaCompleto = dtDatosFinalesConcatenado.NewRow

            ' The label is copied unchanged from the per-band row.
            filaCompleto("MarcaCompleto") = DtDatosFinales.Rows(kk_COMPLETO)("MarcaCompleto").ToString

            ' The first band has nothing to add to, so it is its own value rounded to two decimals
            ' and then divided by 100. Example: 12.3456 becomes 12.35, stored as 0.1235.
            ' Math.Round rounds a midpoint to the even digit by default. DBNull becomes 0, so a
            ' band with no data shows 0 here rather than a blank.
            filaCompleto("PorcenMerc5Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)), 2) / 100
            filaCompleto("PorcenPob5Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)), 2) / 100
            ' FormatNumber with 0 decimals returns text grouped by the current culture, e.g.
            ' 1234567 becomes "1,234,567" under an English culture. For a missing band the IIf
            ' yields the Integer 0. Both IIf branches are always evaluated, which only reads the
            ' row here.
            filaCompleto("Merc5Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")), 0)
            ' The population count for the first band is formatted the same way as the market
            ' count, with no decimals.
            filaCompleto("Pob5Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")), 0)


            ' This band is cumulative: 10 km is the 5 km band plus the 10 km band. The terms are
            ' summed first and the total is rounded once to two decimals, then divided by 100 to
            ' turn percentage points into a fraction. Example: 12.5 and 8.25 sum to 20.75 and are
            ' stored as 0.2075. A band with no data counts as 0.
            filaCompleto("PorcenMerc10Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)), 2) / 100
            ' A population example for 10 km: 2.1 + 3.333 = 5.433, which rounds to 5.43 and is
            ' stored as 0.0543. A band with no data adds 0, so if the 5 km band is missing the
            ' result is 3.33, stored as 0.0333.
            filaCompleto("PorcenPob10Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)), 2) / 100
            ' IIf returns Object, so the + is resolved at run time; adding Double values (or the
            ' Integer 0 for a missing band) gives a Double before formatting. Example: 1200 and
            ' 800 give "2,000".
            filaCompleto("Merc10Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")), 0)
            ' The + between two IIf results is late-bound, which compiles only with Option Strict
            ' Off. Example: 15000 + 22500 is formatted as "37,500" under an English culture.
            filaCompleto("Pob10Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")), 0)

            ' Each further band adds one more term: 15 km is 5 + 10 + 15. Continuing the example,
            ' a 15 km band of 4.5 gives 25.25, stored as 0.2525.
            filaCompleto("PorcenMerc15Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)), 2) / 100
            ' Continuing the population example: 5.433 + 1.2 = 6.633, which rounds to 6.63 and is
            ' stored as 0.0663.
            filaCompleto("PorcenPob15Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)), 2) / 100
            ' Example: 1200 + 800 + 450 gives "2,450". If the 10 km band is missing, the sum
            ' becomes 1200 + 0 + 450 and shows "1,650".
            filaCompleto("Merc15Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")), 0)
            ' Continuing the population example: 37500 + 9000 gives "46,500". A sum with a
            ' fractional part is shown as a whole number, because FormatNumber is asked for zero
            ' decimals.
            filaCompleto("Pob15Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")), 0)

            ' Continuing the market example: 25.25 + 3 = 28.25, stored as 0.2825. Rounding happens
            ' once, on the sum. For instance, four slices of 0.004 would each round to 0, but
            ' their sum of 0.016 rounds to 0.02 and is stored as 0.0002.
            filaCompleto("PorcenMerc20Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)), 2) / 100
            ' Four population shares are summed. Example: 6.633 + 0.5 = 7.133, which rounds to
            ' 7.13 and is stored as 0.0713.
            filaCompleto("PorcenPob20Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)), 2) / 100
            ' Four market counts are summed. Example: 2450 + 600 gives "3,050".
            filaCompleto("Merc20Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")), 0)
            ' Four population counts are summed. Example: 46500 + 12000 gives "58,500".
            filaCompleto("Pob20Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")), 0)

            ' Each cumulative formula is computed again from the per-band values, not from the
            ' previous cumulative column. The rounding of the 20 km total therefore never carries
            ' into this 25 km total. Example: 28.25 + 2.125 = 30.375, which rounds to the even
            ' digit as 30.38 (the Double value decides the exact midpoint) and is stored as about
            ' 0.3038.
            filaCompleto("PorcenMerc25Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)), 2) / 100
            ' The population shares of five bands are summed and rounded once.
            filaCompleto("PorcenPob25Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)), 2) / 100
            ' Five market counts are summed. Example: 3050 + 950 gives "4,000".
            filaCompleto("Merc25Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")), 0)
            ' Five population counts are summed. If every band is DBNull, the result is "0" rather
            ' than an empty cell.
            filaCompleto("Pob25Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")), 0)

            ' Six market shares are summed. Example: if only the 5 km band (12.5) and the 30 km
            ' band (4) have data, the other four count as 0, giving 16.5, stored as 0.165.
            filaCompleto("PorcenMerc30Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)), 2) / 100
            ' Six population shares are summed with the same DBNull-as-zero rule.
            filaCompleto("PorcenPob30Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)), 2) / 100
            ' Six market counts are summed, from the 5 km slice to the 30 km slice.
            filaCompleto("Merc30Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")), 0)
            ' Six population counts are summed, from the 5 km slice to the 30 km slice.
            filaCompleto("Pob30Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")), 0)

            ' Seven market shares are summed. Example: a 30 km total of 30.375 plus a 35 km slice
            ' of 1.5 gives 31.875, rounded to 31.88 and stored as 0.3188.
            filaCompleto("PorcenMerc35Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)), 2) / 100
            ' Seven population shares are summed and rounded to two decimals before the division.
            filaCompleto("PorcenPob35Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)), 2) / 100
            ' Seven market counts are summed. Example: 4000 + 250 gives "4,250".
            filaCompleto("Merc35Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")), 0)
            ' Seven population counts are summed and formatted with culture grouping.
            filaCompleto("Pob35Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")), 0)

            ' Eight market shares are summed, from 5 to 40 km.
            filaCompleto("PorcenMerc40Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo").ToString)), 2) / 100
            ' Eight population shares are summed, from 5 to 40 km.
            filaCompleto("PorcenPob40Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo").ToString)), 2) / 100
            ' Eight market counts are summed. With the Integer 0 substituted for missing bands,
            ' the late-bound sum is still a Double whenever at least one band holds data.
            filaCompleto("Merc40Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo")), 0)
            ' Eight population counts are summed, from 5 to 40 km.
            filaCompleto("Pob40Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo")), 0)

            ' Nine market shares are summed. Example: slices of 10 at 5 km and 5 at 45 km, with
            ' nothing in between, give 15, stored as 0.15.
            filaCompleto("PorcenMerc45Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo").ToString)), 2) / 100
            ' Nine population shares are summed, from 5 to 45 km.
            filaCompleto("PorcenPob45Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo").ToString)), 2) / 100
            ' Nine market counts are summed, from 5 to 45 km.
            filaCompleto("Merc45Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo")), 0)
            ' Nine population counts are summed, from 5 to 45 km.
            filaCompleto("Pob45Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo")), 0)

            ' Ten market shares are summed, from 5 to 50 km.
            filaCompleto("PorcenMerc50Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo").ToString)), 2) / 100
            ' Ten population shares are summed, from 5 to 50 km.
            filaCompleto("PorcenPob50Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo").ToString)), 2) / 100
            ' Ten market counts are summed. Example: per-band values of 100 in each of the ten
            ' bands give "1,000".
            filaCompleto("Merc50Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo")), 0)
            ' Ten population counts are summed, from 5 to 50 km.
            filaCompleto("Pob50Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo")), 0)

            ' Eleven market shares are summed, from 5 to 55 km.
            filaCompleto("PorcenMerc55Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc55Completo").ToString)), 2) / 100
            ' Eleven population shares are summed, from 5 to 55 km.
            filaCompleto("PorcenPob55Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob55Completo").ToString)), 2) / 100
            ' Eleven market counts are summed, from 5 to 55 km.
            filaCompleto("Merc55Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc55Completo")), 0)
            ' Eleven population counts are summed, from 5 to 55 km.
            filaCompleto("Pob55Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob55Completo")), 0)

            ' All twelve distance slices are summed, but not the "9999" slice. This makes the 60
            ' km total the widest one that is limited by distance.
            filaCompleto("PorcenMerc60Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc55Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc60Completo").ToString)), 2) / 100
            ' All twelve population shares from 5 to 60 km are summed, rounded once and divided by
            ' 100.
            filaCompleto("PorcenPob60Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob55Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob60Completo").ToString)), 2) / 100
            ' All twelve market counts from 5 to 60 km are summed. Example: if only the 5 km band
            ' (1200) and the 60 km band (300) have data, the result is "1,500".
            filaCompleto("Merc60Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc55Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc60Completo")), 0)
            ' All twelve population counts from 5 to 60 km are summed and formatted without
            ' decimals.
            filaCompleto("Pob60Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob55Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob60Completo")), 0)

            ' The beyond-60 total adds every band, including the one keyed "9999", so it holds the
            ' brand's figure over all distances.
            filaCompleto("PorcenMercMas60Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc50Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc55Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMerc60Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenMercMas60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenMercMas60Completo").ToString)), 2) / 100
            ' The population shares of all 13 bands, the "9999" slice included, are summed. This
            ' gives the brand's overall population share as a fraction.
            filaCompleto("PorcenPobMas60Completo") = Math.Round(Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob5Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob10Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob15Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob20Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob25Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob30Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob35Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob40Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob45Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob50Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob55Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPob60Completo").ToString)) + Convert.ToDouble(IIf(DtDatosFinales.Rows(kk_COMPLETO)("PorcenPobMas60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PorcenPobMas60Completo").ToString)), 2) / 100
            ' The market counts of all 13 bands are summed. Example: 1200 at 5 km plus 300 in the
            ' "9999" band, with nothing else, gives "1,500".
            filaCompleto("MercMas60Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc50Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc55Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Merc60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Merc60Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("MercMas60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("MercMas60Completo")), 0)
            ' The population counts of all 13 bands are summed. For a brand with no "9999" row,
            ' this text equals the 60 km population total.
            filaCompleto("PobMas60Completo") = FormatNumber(IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob5Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob10Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob15Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob20Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob25Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob30Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob35Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob40Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob45Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob50Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob55Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob55Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("Pob60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("Pob60Completo")) + IIf(DtDatosFinales.Rows(kk_COMPLETO)("PobMas60Completo") Is System.DBNull.Value, 0, DtDatosFinales.Rows(kk_COMPLETO)("PobMas60Completo")), 0)
            ' Rows.Add appends, so row kk of the cumulative table always matches row kk of
            ' DtDatosFinales.
            dtDatosFinalesConcatenado.Rows.Add(filaCompleto)
        Next


        ' The cumulative table becomes Tables(1).
        dsDevuelve.Tables.Add(dtDatosFinalesConcatenado)

        ' Returns both tables; an input with no matching brands yields two tables with columns but
        ' no rows.
        ConstruirTablaFinal_DatosCompletos = dsDevuelve

    End Function


End Class
