Imports ZENVORIO.Publicos
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts
Imports System.Math
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid


Partial Public Class frmGridCoberturas
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a two-table DataSet from dsInicial.Tables(0). That table must hold the columns marca,
    ''' radio, porMercado, por, mmes and población, spelled exactly so. Table 0 keeps each brand's
    ''' values per band as read. Table 1 holds running totals from the 5 band outward. In table 1,
    ''' shares are fractions, and market and population are formatted text whose format depends on
    ''' enMillones. Row order is the network brand first, when it has data, then the
    ''' competitors in lstMarcas order.
    ''' </summary>
    Private Function ConstruirTablaFinal(dsInicial As DataSet, enMillones As Boolean) As DataSet

        ' The result holds exactly two tables, each added only once its rows are complete. Neither
        ' table is given a name here, so callers reach them by index: 0 for the per-band values
        ' and 1 for the running totals.
        Dim dsCobertura As New DataSet
        ' Each variable in this declaration gets its own new DataTable.
        Dim dt, dtPorc As New DataTable
        ' Neither row is created here. drRed is assigned only when the network brand has rows. dr
        ' is shared: it first holds each competitor's raw row and later each output row, and it
        ' always takes a fresh NewRow before use, so no values carry over from one brand to the
        ' next.
        Dim dr, drRed As DataRow
        ' Population format below follows the enMillones argument.
        Dim mostrarEnMillones As Boolean = enMillones

        ' Raw table. It has a Marca column plus four Double columns per band, holding only the
        ' values read for that radio. Running totals are built later, in dtPorc.
        dt.Columns.Add("Marca", GetType(String))
        ' Every band uses the names Merc, Pob, PorcenMerc and PorcenPob with the band as suffix.
        ' Both fill loops and every running-total expression find these columns only by these
        ' exact names, so a rename here must be repeated in all of them.
        dt.Columns.Add("Merc5", GetType(Double))
        ' Marca sits at ordinal 0 and each band takes the next four ordinals, so band 5 occupies
        ' ordinals 1 to 4. Any code that reads table 0 by position depends on this order.
        dt.Columns.Add("Pob5", GetType(Double))
        ' A new row leaves every Double column DBNull. That is how a band with no source row stays
        ' distinct from a band read as 0, until table 1 turns both into 0.
        dt.Columns.Add("PorcenMerc5", GetType(Double))
        ' Holds the por value on the source's scale. The division by 100 happens only when table 1
        ' is built.
        dt.Columns.Add("PorcenPob5", GetType(Double))

        ' Band 10 takes ordinals 5 to 8. Like every band in this table, it holds the radio 10 row
        ' alone, not band 5 plus band 10.
        dt.Columns.Add("Merc10", GetType(Double))
        ' Filled only from the población of a radio 10 row. A brand without such a row keeps
        ' DBNull here.
        dt.Columns.Add("Pob10", GetType(Double))
        ' Keeps the radio 10 porMercado as read. Table 1 later adds the band 5 share to it before
        ' rounding.
        dt.Columns.Add("PorcenMerc10", GetType(Double))
        dt.Columns.Add("PorcenPob10", GetType(Double))

        ' Band 15 takes ordinals 9 to 12 and is filled only by rows whose radio text is exactly
        ' 15.
        dt.Columns.Add("Merc15", GetType(Double))
        dt.Columns.Add("Pob15", GetType(Double))
        ' Like every PorcenMerc column in this table, it may stay DBNull for one brand and hold a
        ' value for another, because brands are filled independently.
        dt.Columns.Add("PorcenMerc15", GetType(Double))
        dt.Columns.Add("PorcenPob15", GetType(Double))

        ' Band 20 takes ordinals 13 to 16 and is filled only by rows whose radio text is exactly
        ' 20.
        dt.Columns.Add("Merc20", GetType(Double))
        dt.Columns.Add("Pob20", GetType(Double))
        dt.Columns.Add("PorcenMerc20", GetType(Double))
        dt.Columns.Add("PorcenPob20", GetType(Double))

        ' Band n, counted in steps of 5, takes ordinals 4n/5 - 3 through 4n/5. Band 25 gives 20 -
        ' 3 = 17 through 20, and band 60 gives 45 through 48.
        dt.Columns.Add("Merc25", GetType(Double))
        dt.Columns.Add("Pob25", GetType(Double))
        dt.Columns.Add("PorcenMerc25", GetType(Double))
        dt.Columns.Add("PorcenPob25", GetType(Double))

        ' Band 30 takes ordinals 21 to 24.
        dt.Columns.Add("Merc30", GetType(Double))
        dt.Columns.Add("Pob30", GetType(Double))
        dt.Columns.Add("PorcenMerc30", GetType(Double))
        dt.Columns.Add("PorcenPob30", GetType(Double))

        ' Band 35 takes ordinals 25 to 28.
        dt.Columns.Add("Merc35", GetType(Double))
        dt.Columns.Add("Pob35", GetType(Double))
        dt.Columns.Add("PorcenMerc35", GetType(Double))
        dt.Columns.Add("PorcenPob35", GetType(Double))

        ' Band 40 takes ordinals 29 to 32.
        dt.Columns.Add("Merc40", GetType(Double))
        dt.Columns.Add("Pob40", GetType(Double))
        dt.Columns.Add("PorcenMerc40", GetType(Double))
        dt.Columns.Add("PorcenPob40", GetType(Double))

        ' Band 45 takes ordinals 33 to 36.
        dt.Columns.Add("Merc45", GetType(Double))
        dt.Columns.Add("Pob45", GetType(Double))
        dt.Columns.Add("PorcenMerc45", GetType(Double))
        dt.Columns.Add("PorcenPob45", GetType(Double))

        ' Band 50 takes ordinals 37 to 40.
        dt.Columns.Add("Merc50", GetType(Double))
        dt.Columns.Add("Pob50", GetType(Double))
        dt.Columns.Add("PorcenMerc50", GetType(Double))
        dt.Columns.Add("PorcenPob50", GetType(Double))

        ' Band 55 takes ordinals 41 to 44.
        dt.Columns.Add("Merc55", GetType(Double))
        dt.Columns.Add("Pob55", GetType(Double))
        dt.Columns.Add("PorcenMerc55", GetType(Double))
        dt.Columns.Add("PorcenPob55", GetType(Double))

        ' Band 60 takes ordinals 45 to 48. It is the last band whose radio text equals its suffix;
        ' the next group is filled from radio 9999.
        dt.Columns.Add("Merc60", GetType(Double))
        dt.Columns.Add("Pob60", GetType(Double))
        dt.Columns.Add("PorcenMerc60", GetType(Double))
        dt.Columns.Add("PorcenPob60", GetType(Double))

        ' Receives the rows whose radio is 9999. This is the last band and closes every running
        ' total.
        dt.Columns.Add("MercMas60", GetType(Double))
        ' The Mas60 group takes ordinals 49 to 52, so table 0 ends with 53 columns: Marca plus
        ' thirteen bands of four.
        dt.Columns.Add("PobMas60", GetType(Double))
        ' Keeps only the 9999 row's porMercado. The total of all bands exists only in table 1.
        dt.Columns.Add("PorcenMercMas60", GetType(Double))
        dt.Columns.Add("PorcenPobMas60", GetType(Double))

        ' The network brand's rows are picked with a DataTable.Select filter built from marcaRed,
        ' its quotes doubled. A name that matches no row gives an empty array.
        Dim filasRed() As DataRow = dsInicial.Tables(0).Select("marca = '" & Replace(marcaRed, "'", "''") & "'")
        ' Holds the last valid index of filasRed. It is set only inside the branch below, so it
        ' keeps its default 0 and goes unused when the network brand has no rows.
        Dim totalFilasRed As Integer

        ' When the network brand has no rows, it is absent from both tables, and the first row is
        ' then a competitor.
        If filasRed.Length > 0 Then

            ' Built only when the network brand has data. Any band it lacks stays DBNull and is
            ' read as 0 later on.
            drRed = dt.NewRow
            ' The label is taken from the marca column of the first matching row, as stored.
            ' Competitor labels are upper-cased; this one is not.
            drRed("Marca") = filasRed(0)("marca").ToString()
            ' VB For bounds are inclusive, hence Length - 1. This code is reached only when Length
            ' is at least 1, so the loop runs at least once.
            totalFilasRed = (filasRed.Length - 1)

            ' When two rows share a radio, the later one wins, so the order in which Select
            ' returns rows decides which values survive. If every row carries an unlisted radio,
            ' the network row is still added with all bands DBNull and shows as zeros in table 1.
            For dato_activo As Integer = 0 To totalFilasRed

                ' radio is matched by its text form. Only the exact strings listed below are used.
                ' Any other value, such as "7" or "5.0", matches no Case and is dropped silently,
                ' and its band columns stay DBNull.
                Select Case filasRed(dato_activo)("radio").ToString()

                    ' A DBNull radio gives empty text here and matches no Case, so such a row
                    ' changes nothing in drRed.
                    Case "5"

                        ' Source column porMercado goes to PorcenMerc, por to PorcenPob, mmes to
                        ' Merc and población to Pob. The same mapping holds for every band. If two
                        ' source rows carry the same radio for one brand, the later row overwrites
                        ' the earlier one; nothing is summed at this stage. Values are handed over
                        ' as text and the Double column converts them back, so text that does not
                        ' parse as a number makes the assignment throw.
                        drRed("PorcenMerc5") = filasRed(dato_activo)("porMercado").ToString()
                        ' A DBNull source value gives empty text, which the Double column cannot
                        ' convert. The whole call then throws instead of leaving the band empty.
                        drRed("PorcenPob5") = filasRed(dato_activo)("por").ToString()
                        ' mmes becomes Merc5, which table 1 sums as a number before formatting it.
                        drRed("Merc5") = filasRed(dato_activo)("mmes").ToString()
                        ' población becomes Pob5. In table 1 it is either divided by 1,000,000 or
                        ' shown whole, depending on enMillones.
                        drRed("Pob5") = filasRed(dato_activo)("población").ToString()

                    ' Each Case writes one band's four columns and no others, so a brand's row
                    ' fills band by band as its source rows arrive, in any radio order.
                    Case "10"

                        ' Nothing from band 5 is touched here. The step from band 5 to band 10 is
                        ' added only when table 1 is built.
                        drRed("PorcenMerc10") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob10") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc10") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob10") = filasRed(dato_activo)("población").ToString()

                    ' A brand with only a radio 15 row ends with bands 5 and 10 still DBNull.
                    ' Table 1 treats those as 0, so its band 15 running total equals band 15
                    ' alone.
                    Case "15"

                        ' Same pattern as the bands before: porMercado from the radio 15 row lands
                        ' in PorcenMerc15 unchanged.
                        drRed("PorcenMerc15") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob15") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc15") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob15") = filasRed(dato_activo)("población").ToString()

                    ' Radio 20 fills ordinals 13 to 16 of the network row.
                    Case "20"

                        ' A second radio 20 row for the network brand replaces all four band 20
                        ' values, not just the ones it carries.
                        drRed("PorcenMerc20") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob20") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc20") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob20") = filasRed(dato_activo)("población").ToString()

                    ' Radio 25 fills ordinals 17 to 20.
                    Case "25"

                        drRed("PorcenMerc25") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob25") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc25") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob25") = filasRed(dato_activo)("población").ToString()

                    ' Radio 30 fills ordinals 21 to 24.
                    Case "30"

                        drRed("PorcenMerc30") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob30") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc30") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob30") = filasRed(dato_activo)("población").ToString()

                    ' Radio 35 fills ordinals 25 to 28.
                    Case "35"

                        drRed("PorcenMerc35") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob35") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc35") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob35") = filasRed(dato_activo)("población").ToString()

                    ' Radio 40 fills ordinals 29 to 32.
                    Case "40"

                        drRed("PorcenMerc40") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob40") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc40") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob40") = filasRed(dato_activo)("población").ToString()

                    ' Radio 45 fills ordinals 33 to 36.
                    Case "45"

                        drRed("PorcenMerc45") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob45") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc45") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob45") = filasRed(dato_activo)("población").ToString()

                    ' Radio 50 fills ordinals 37 to 40.
                    Case "50"

                        drRed("PorcenMerc50") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob50") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc50") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob50") = filasRed(dato_activo)("población").ToString()

                    ' Radio 55 fills ordinals 41 to 44.
                    Case "55"

                        drRed("PorcenMerc55") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob55") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc55") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob55") = filasRed(dato_activo)("población").ToString()

                    ' Radio 60 fills ordinals 45 to 48. It is the last band whose radio text
                    ' matches its own suffix.
                    Case "60"

                        drRed("PorcenMerc60") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPob60") = filasRed(dato_activo)("por").ToString()
                        drRed("Merc60") = filasRed(dato_activo)("mmes").ToString()
                        drRed("Pob60") = filasRed(dato_activo)("población").ToString()

                    ' The source marks the band beyond 60 with radio 9999. Its values land in the
                    ' Mas60 columns.
                    Case "9999"

                        ' Reached only for radio text exactly 9999. These four columns are the
                        ' only place a radio outside 5 to 60 is kept.
                        drRed("PorcenMercMas60") = filasRed(dato_activo)("porMercado").ToString()
                        drRed("PorcenPobMas60") = filasRed(dato_activo)("por").ToString()
                        drRed("MercMas60") = filasRed(dato_activo)("mmes").ToString()
                        ' The population of the 9999 row alone. Table 1 adds all twelve lower
                        ' bands to it to give the brand's full population.
                        drRed("PobMas60") = filasRed(dato_activo)("población").ToString()

                End Select

            Next

            ' Added before any competitor, so the network brand is always row 0 when it has data.
            dt.Rows.Add(drRed)

        End If

        ' Walks the competitors in list order. Each entry yields at most one row, and an entry
        ' repeated in the list yields a repeated row.
        For marcaComp As Integer = 0 To lstMarcas.Count - 1 'COMPETENCIA

            ' lstMarcas names this brand "Kia", but the queries against the dataset use "KIA
            ' MOTORS". marcaRed is switched to the list spelling only so the test on the next
            ' statement can recognise the network brand. Both branches then switch it back before
            ' the next pass. As a side effect, a marcaRed that held "Kia" before the loop holds
            ' "KIA MOTORS" once the loop has run at least once.
            If marcaRed = "KIA MOTORS" Then
                ' marcaRed is not declared in this function, so this temporary list spelling is
                ' held in shared state until one of the restores below runs later in the same
                ' pass.
                marcaRed = "Kia"
            End If

            ' Leaves out the network brand, so it is not added a second time as a competitor.
            If lstMarcas(marcaComp).ToString() <> marcaRed Then


                ' mc is a local copy of the entry's text. Switching it to the dataset spelling
                ' leaves the list entry untouched, which is why the label below can still read the
                ' list spelling.
                Dim mc As String = lstMarcas(marcaComp).ToString()
                ' Maps the list spelling to the dataset spelling for the Select filter only. The
                ' label written into the row still comes from the list entry.
                If mc = "Kia" Then mc = "KIA MOTORS"

                ' Puts marcaRed back to the dataset spelling before the query, so the member never
                ' stays in the list spelling past this iteration.
                If marcaRed = "Kia" Then marcaRed = "KIA MOTORS"

                ' Same Select filter as the network lookup, using the dataset spelling held in mc.
                Dim filas() As DataRow = dsInicial.Tables(0).Select("marca = '" & Replace(mc, "'", "''") & "'")
                ' Upper bound for this competitor's loop, set again on each pass.
                Dim totalFilas As Integer

                ' A competitor with no rows in the source is left out of both tables.
                If filas.Length > 0 Then

                    ' A fresh row is taken for every competitor with data. A competitor whose rows
                    ' all carry unlisted radio values still gets a row here with every band
                    ' DBNull, and table 1 shows it as all zeros.
                    dr = dt.NewRow
                    ' The label is the list entry upper-cased. For example, "Kia" is shown as
                    ' "KIA", not as the dataset's "KIA MOTORS".
                    dr("Marca") = lstMarcas(marcaComp).ToString().ToUpper()

                    ' filas.Length is at least 1 here, so the bound is 0 or more and the loop body
                    ' runs at least once.
                    totalFilas = (filas.Length - 1)

                    ' Every row read for this competitor is visited. A band missing from the
                    ' source leaves its four columns DBNull.
                    For dato_activo As Integer = 0 To totalFilas

                        ' Same radio-to-column mapping and the same rules as for the network row:
                        ' unknown radio values are ignored, and a repeated radio keeps its last
                        ' row.
                        Select Case filas(dato_activo)("radio").ToString()

                            ' Radio 5 fills ordinals 1 to 4 of this competitor's row only.
                            Case "5"

                                ' For example, a row with radio 5, porMercado 12.5, por 8, mmes
                                ' 1500 and población 40000 gives PorcenMerc5 12.5, PorcenPob5 8,
                                ' Merc5 1500 and Pob5 40000 in this competitor's raw row.
                                dr("PorcenMerc5") = filas(dato_activo)("porMercado").ToString()
                                ' As in the network branch, a DBNull source value becomes empty
                                ' text and makes this assignment throw.
                                dr("PorcenPob5") = filas(dato_activo)("por").ToString()
                                dr("Merc5") = filas(dato_activo)("mmes").ToString()
                                dr("Pob5") = filas(dato_activo)("población").ToString()

                            ' Radio 10 leaves band 5 as it is. The two are added together only in
                            ' table 1.
                            Case "10"

                                dr("PorcenMerc10") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob10") = filas(dato_activo)("por").ToString()
                                dr("Merc10") = filas(dato_activo)("mmes").ToString()
                                dr("Pob10") = filas(dato_activo)("población").ToString()

                            ' If a competitor has radio 5 and 15 rows but no radio 10 row, band 10
                            ' stays DBNull and adds 0 to every later running total.
                            Case "15"

                                dr("PorcenMerc15") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob15") = filas(dato_activo)("por").ToString()
                                dr("Merc15") = filas(dato_activo)("mmes").ToString()
                                dr("Pob15") = filas(dato_activo)("población").ToString()

                            ' Radio 20 fills ordinals 13 to 16.
                            Case "20"

                                dr("PorcenMerc20") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob20") = filas(dato_activo)("por").ToString()
                                dr("Merc20") = filas(dato_activo)("mmes").ToString()
                                dr("Pob20") = filas(dato_activo)("población").ToString()

                            ' Radio 25 fills ordinals 17 to 20.
                            Case "25"

                                dr("PorcenMerc25") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob25") = filas(dato_activo)("por").ToString()
                                dr("Merc25") = filas(dato_activo)("mmes").ToString()
                                dr("Pob25") = filas(dato_activo)("población").ToString()

                            ' Radio 30 fills ordinals 21 to 24.
                            Case "30"

                                dr("PorcenMerc30") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob30") = filas(dato_activo)("por").ToString()
                                dr("Merc30") = filas(dato_activo)("mmes").ToString()
                                dr("Pob30") = filas(dato_activo)("población").ToString()

                            ' Radio 35 fills ordinals 25 to 28.
                            Case "35"

                                dr("PorcenMerc35") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob35") = filas(dato_activo)("por").ToString()
                                dr("Merc35") = filas(dato_activo)("mmes").ToString()
                                dr("Pob35") = filas(dato_activo)("población").ToString()

                            ' Radio 40 fills ordinals 29 to 32.
                            Case "40"

                                dr("PorcenMerc40") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob40") = filas(dato_activo)("por").ToString()
                                dr("Merc40") = filas(dato_activo)("mmes").ToString()
                                dr("Pob40") = filas(dato_activo)("población").ToString()

                            ' Radio 45 fills ordinals 33 to 36.
                            Case "45"

                                dr("PorcenMerc45") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob45") = filas(dato_activo)("por").ToString()
                                dr("Merc45") = filas(dato_activo)("mmes").ToString()
                                dr("Pob45") = filas(dato_activo)("población").ToString()

                            ' Radio 50 fills ordinals 37 to 40.
                            Case "50"

                                dr("PorcenMerc50") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob50") = filas(dato_activo)("por").ToString()
                                dr("Merc50") = filas(dato_activo)("mmes").ToString()
                                dr("Pob50") = filas(dato_activo)("población").ToString()

                            ' Radio 55 fills ordinals 41 to 44.
                            Case "55"

                                dr("PorcenMerc55") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob55") = filas(dato_activo)("por").ToString()
                                dr("Merc55") = filas(dato_activo)("mmes").ToString()
                                dr("Pob55") = filas(dato_activo)("población").ToString()

                            ' Radio 60 fills ordinals 45 to 48.
                            Case "60"

                                dr("PorcenMerc60") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPob60") = filas(dato_activo)("por").ToString()
                                dr("Merc60") = filas(dato_activo)("mmes").ToString()
                                dr("Pob60") = filas(dato_activo)("población").ToString()

                            ' Radio 9999 for a competitor fills its Mas60 columns, just as for the
                            ' network brand.
                            Case "9999"

                                ' Only the 9999 row's share. The running share over every band is
                                ' computed later in PorcenMercMas60 of table 1.
                                dr("PorcenMercMas60") = filas(dato_activo)("porMercado").ToString()
                                dr("PorcenPobMas60") = filas(dato_activo)("por").ToString()
                                dr("MercMas60") = filas(dato_activo)("mmes").ToString()
                                ' A competitor with no 9999 row keeps DBNull here, and its table 1
                                ' total then stops at band 60.
                                dr("PobMas60") = filas(dato_activo)("población").ToString()

                        End Select

                    Next

                    ' Competitor rows follow the network row in the order of lstMarcas.
                    dt.Rows.Add(dr)

                End If

            Else

                ' This is the network brand's own entry in the list. Only the name is restored
                ' here and no row is added, because its row was already built above.
                If marcaRed = "Kia" Then marcaRed = "KIA MOTORS"

            End If

        Next

        ' The raw table goes in first, so it is table 0 of the result.
        dsCobertura.Tables.Add(dt)


        ' Output table. The Porcen columns are Double fractions. The Merc and Pob columns are
        ' String because they hold text that is already formatted. Columns here are ordered shares
        ' first, unlike dt. The two tables are linked by column name, not by position.
        dtPorc.Columns.Add("Marca", GetType(String))
        ' A source share of 12.3 is stored here as 0.123, not 12.3, after rounding to two places
        ' on the source scale.
        dtPorc.Columns.Add("PorcenMerc5", GetType(Double))
        ' Population share on the same fraction scale as the market share.
        dtPorc.Columns.Add("PorcenPob5", GetType(Double))
        ' Text column. Sorting or summing it in a grid works on the text, so numeric work must
        ' read table 0 instead.
        dtPorc.Columns.Add("Merc5", GetType(String))
        ' Holds either millions with one decimal or a grouped integer, fixed by enMillones when
        ' this table is filled.
        dtPorc.Columns.Add("Pob5", GetType(String))

        ' Holds the rounded running market share of bands 5 and 10, as a fraction.
        dtPorc.Columns.Add("PorcenMerc10", GetType(Double))
        dtPorc.Columns.Add("PorcenPob10", GetType(Double))
        ' Text of the summed mmes of bands 5 and 10.
        dtPorc.Columns.Add("Merc10", GetType(String))
        ' Text of the summed población of bands 5 and 10, in millions or whole.
        dtPorc.Columns.Add("Pob10", GetType(String))

        ' Running share of bands 5, 10 and 15.
        dtPorc.Columns.Add("PorcenMerc15", GetType(Double))
        dtPorc.Columns.Add("PorcenPob15", GetType(Double))
        dtPorc.Columns.Add("Merc15", GetType(String))
        dtPorc.Columns.Add("Pob15", GetType(String))

        ' Running share of bands 5 through 20, four terms.
        dtPorc.Columns.Add("PorcenMerc20", GetType(Double))
        dtPorc.Columns.Add("PorcenPob20", GetType(Double))
        dtPorc.Columns.Add("Merc20", GetType(String))
        dtPorc.Columns.Add("Pob20", GetType(String))

        ' Running share of bands 5 through 25, five terms.
        dtPorc.Columns.Add("PorcenMerc25", GetType(Double))
        dtPorc.Columns.Add("PorcenPob25", GetType(Double))
        dtPorc.Columns.Add("Merc25", GetType(String))
        dtPorc.Columns.Add("Pob25", GetType(String))

        ' Running share of bands 5 through 30, six terms.
        dtPorc.Columns.Add("PorcenMerc30", GetType(Double))
        dtPorc.Columns.Add("PorcenPob30", GetType(Double))
        dtPorc.Columns.Add("Merc30", GetType(String))
        dtPorc.Columns.Add("Pob30", GetType(String))

        ' Running share of bands 5 through 35, seven terms.
        dtPorc.Columns.Add("PorcenMerc35", GetType(Double))
        dtPorc.Columns.Add("PorcenPob35", GetType(Double))
        dtPorc.Columns.Add("Merc35", GetType(String))
        dtPorc.Columns.Add("Pob35", GetType(String))

        ' Running share of bands 5 through 40, eight terms.
        dtPorc.Columns.Add("PorcenMerc40", GetType(Double))
        dtPorc.Columns.Add("PorcenPob40", GetType(Double))
        dtPorc.Columns.Add("Merc40", GetType(String))
        dtPorc.Columns.Add("Pob40", GetType(String))

        ' Running share of bands 5 through 45, nine terms.
        dtPorc.Columns.Add("PorcenMerc45", GetType(Double))
        dtPorc.Columns.Add("PorcenPob45", GetType(Double))
        dtPorc.Columns.Add("Merc45", GetType(String))
        dtPorc.Columns.Add("Pob45", GetType(String))

        ' Running share of bands 5 through 50, ten terms.
        dtPorc.Columns.Add("PorcenMerc50", GetType(Double))
        dtPorc.Columns.Add("PorcenPob50", GetType(Double))
        dtPorc.Columns.Add("Merc50", GetType(String))
        dtPorc.Columns.Add("Pob50", GetType(String))

        ' Running share of bands 5 through 55, eleven terms.
        dtPorc.Columns.Add("PorcenMerc55", GetType(Double))
        dtPorc.Columns.Add("PorcenPob55", GetType(Double))
        dtPorc.Columns.Add("Merc55", GetType(String))
        dtPorc.Columns.Add("Pob55", GetType(String))

        ' Running share of bands 5 through 60, twelve terms, without the 9999 row.
        dtPorc.Columns.Add("PorcenMerc60", GetType(Double))
        dtPorc.Columns.Add("PorcenPob60", GetType(Double))
        dtPorc.Columns.Add("Merc60", GetType(String))
        dtPorc.Columns.Add("Pob60", GetType(String))

        ' Closing band. Its running total covers every band read, so it holds the brand's full
        ' figures.
        dtPorc.Columns.Add("PorcenMercMas60", GetType(Double))
        ' The population share over every band, on the fraction scale.
        dtPorc.Columns.Add("PorcenPobMas60", GetType(Double))
        ' Text of the total mmes over every band read for the brand.
        dtPorc.Columns.Add("MercMas60", GetType(String))
        ' Text of the total población, with the same millions rule as the other Pob columns.
        dtPorc.Columns.Add("PobMas60", GetType(String))


        ' One output row per raw row, in the same order, so row i of table 1 describes the same
        ' brand as row i of table 0.
        For dato_activo As Integer = 0 To (dt.Rows.Count - 1)

            ' dr is reused from the loops above and from here on always refers to a new dtPorc
            ' row.
            dr = dtPorc.NewRow()

            ' Copied unchanged, so the labels match table 0.
            dr("Marca") = dt.Rows(dato_activo)("Marca").ToString()
            dr("PorcenMerc5") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))), 2) / 100
            ' Same rounding and scaling as the market share: a population share of 40.125 read for
            ' band 5 becomes Round(40.125, 2) / 100.
            dr("PorcenPob5") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))), 2) / 100
            ' FormatNumber with zero decimals gives grouped integer text in the current culture:
            ' 1234567.6 becomes "1,234,568" under an English culture. DBNull counts as 0 and shows
            ' as "0".
            dr("Merc5") = FormatNumber(IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5")), 0)
            ' When mostrarEnMillones is True, population is divided by 1,000,000 and shown with
            ' one decimal: 2,345,678 becomes "2.3" under an English culture. Otherwise it is shown
            ' as a grouped integer, "2,345,678". The choice is baked into the text when the table
            ' is built, so switching it means calling this function again.
            dr("Pob5") = If(mostrarEnMillones = True, FormatNumber(IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5")) / 1000000, 1), FormatNumber(IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5")), 0))

            ' From this band on, every value is a running total: band 10 is band 5 plus band 10.
            ' For example, PorcenMerc5 = 12.3 and PorcenMerc10 = 7.456 give Round(19.756, 2) =
            ' 19.76, stored as 0.1976. Rounding is applied to the whole sum and not to each term.
            ' So a band can differ by 0.01 of a point from the previous rounded band plus this
            ' one.
            dr("PorcenMerc10") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))), 2) / 100
            ' Example: a band 5 population share of 8 and a band 10 share of 4.5 give Round(12.5,
            ' 2) = 12.5, stored as 0.125. If band 10 is DBNull, the result is 8 alone, stored as
            ' 0.08.
            dr("PorcenPob10") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))), 2) / 100
            ' IIf returns Object, so this + is resolved at run time. It compiles only with Option
            ' Strict Off. A 0 from the DBNull branch added to a Double yields a Double, which
            ' FormatNumber then groups without decimals.
            dr("Merc10") = FormatNumber(IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5")) + IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10")), 0)
            ' Both arms of the If repeat the same sum, one divided for millions and one not. A
            ' band added to one arm must be added to the other.
            dr("Pob10") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))), 0))

            ' Each later band repeats every earlier term and adds its own. Adding, removing or
            ' renaming a band means editing the sum on every following line, in all four columns.
            dr("PorcenMerc15") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))), 2) / 100
            ' A missing middle band adds 0 and the total carries on. Band 5 at 12.3, band 10
            ' DBNull and band 15 at 5.2 give 17.5, stored as 0.175.
            dr("PorcenPob15") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))), 2) / 100
            ' Example: Merc5 1000, Merc10 2500 and Merc15 DBNull give 3500, shown as "3,500" under
            ' an English culture.
            dr("Merc15") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))), 0)
            ' Example: 400,000 + 600,000 + 260,000 = 1,260,000, shown as "1.3" in millions or
            ' "1,260,000" otherwise. The If operator evaluates only the arm it picks, unlike IIf,
            ' so only one of the two sums is computed.
            dr("Pob15") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))), 0))

            ' Same pattern, four bands deep: 5 + 10 + 15 + 20.
            dr("PorcenMerc20") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))), 2) / 100
            ' Math.Round never decreases when its input grows, so as long as no source share is
            ' negative, each band's running fraction is at least the previous band's.
            dr("PorcenPob20") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))), 2) / 100
            ' The terms are boxed values combined by late-bound +. A boxed Double plus the Integer
            ' 0 from a DBNull branch gives a Double, so the sum stays numeric whatever mix of
            ' DBNull and values a row has.
            dr("Merc20") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))), 0)
            ' Example in millions: a total of 999,950 becomes 0.99995, which FormatNumber shows as
            ' "1.0" at one decimal.
            dr("Pob20") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))), 0))


            ' When all five bands are DBNull, this gives Round(0, 2) / 100 = 0. So table 1 shows
            ' 0, never DBNull, for a band the brand never reached.
            dr("PorcenMerc25") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))), 2) / 100
            ' Shares are not capped. Running values of 60 and 50 on the source scale add to 110
            ' and are stored as 1.1.
            dr("PorcenPob25") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))), 2) / 100
            ' Market values are never scaled by enMillones; only the Pob columns change with it.
            dr("Merc25") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))), 0)
            ' Example in millions: a total of 40,000 becomes 0.04, which rounds to zero at one
            ' decimal even though the population is not zero.
            dr("Pob25") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))), 0))


            ' Six terms. Each is read from table 0, turned into text and parsed back before
            ' adding, just as in the earlier bands.
            dr("PorcenMerc30") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))), 2) / 100
            ' Rounding applies once to the six-term sum. A brand with every band at 1.005 rounds
            ' at 6.03, not at six separately rounded terms.
            dr("PorcenPob30") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))), 2) / 100
            ' A fractional total such as 2,345.4 is shown as "2,345". The fraction is kept only in
            ' table 0.
            dr("Merc30") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))), 0)
            ' Population to band 30, six terms, in millions or whole by the same test on
            ' mostrarEnMillones.
            dr("Pob30") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))), 0))

            ' Seven terms, bands 5 through 35.
            dr("PorcenMerc35") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))), 2) / 100
            ' Population share to band 35, seven terms.
            dr("PorcenPob35") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))), 2) / 100
            ' Market total to band 35. DBNull bands add the Integer 0 and leave the sum a Double.
            dr("Merc35") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))), 0)
            ' Population to band 35. In millions, 3,450,000 shows as "3.5" under an English
            ' culture.
            dr("Pob35") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))), 0))

            ' Eight terms, bands 5 through 40.
            dr("PorcenMerc40") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc40").ToString()))), 2) / 100
            ' Population share to band 40, eight terms, rounded once at the end.
            dr("PorcenPob40") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob40").ToString()))), 2) / 100
            ' Market total to band 40, formatted with no decimals.
            dr("Merc40") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))) + (IIf(dt.Rows(dato_activo)("Merc40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc40"))), 0)
            ' Population to band 40. Whole-number display of 12,000,000 is "12,000,000"; in
            ' millions it is "12.0".
            dr("Pob40") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))), 0))

            ' Nine terms, bands 5 through 45.
            dr("PorcenMerc45") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc45").ToString()))), 2) / 100
            ' Population share to band 45, nine terms.
            dr("PorcenPob45") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob45").ToString()))), 2) / 100
            ' Market total to band 45, nine terms.
            dr("Merc45") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))) + (IIf(dt.Rows(dato_activo)("Merc40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc40"))) + (IIf(dt.Rows(dato_activo)("Merc45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc45"))), 0)
            ' Population to band 45, nine terms in each arm of the If.
            dr("Pob45") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))), 0))

            ' Ten terms, bands 5 through 50.
            dr("PorcenMerc50") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc50").ToString()))), 2) / 100
            ' Population share to band 50, ten terms.
            dr("PorcenPob50") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob50").ToString()))), 2) / 100
            ' Market total to band 50, ten terms.
            dr("Merc50") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))) + (IIf(dt.Rows(dato_activo)("Merc40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc40"))) + (IIf(dt.Rows(dato_activo)("Merc45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc45"))) + (IIf(dt.Rows(dato_activo)("Merc50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc50"))), 0)
            ' Population to band 50, ten terms in each arm.
            dr("Pob50") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))), 0))


            ' Eleven terms, bands 5 through 55.
            dr("PorcenMerc55") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc50").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc55") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc55").ToString()))), 2) / 100
            ' Population share to band 55, eleven terms.
            dr("PorcenPob55") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob50").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob55") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob55").ToString()))), 2) / 100
            ' Market total to band 55, eleven terms.
            dr("Merc55") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))) + (IIf(dt.Rows(dato_activo)("Merc40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc40"))) + (IIf(dt.Rows(dato_activo)("Merc45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc45"))) + (IIf(dt.Rows(dato_activo)("Merc50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc50"))) + (IIf(dt.Rows(dato_activo)("Merc55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc55"))), 0)
            ' Population to band 55, eleven terms in each arm.
            dr("Pob55") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))) + (IIf(dt.Rows(dato_activo)("Pob55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob55")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))) + (IIf(dt.Rows(dato_activo)("Pob55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob55"))), 0))


            ' Twelve bands, 5 through 60. Rows with radio 9999 are not included until the Mas60
            ' columns below.
            dr("PorcenMerc60") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc50").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc55") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc55").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc60") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc60").ToString()))), 2) / 100
            ' Population share to band 60. For a brand with no 9999 row, this equals
            ' PorcenPobMas60.
            dr("PorcenPob60") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob50").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob55") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob55").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob60") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob60").ToString()))), 2) / 100
            ' Market total to band 60. For a brand with no 9999 row, its text matches MercMas60.
            dr("Merc60") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))) + (IIf(dt.Rows(dato_activo)("Merc40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc40"))) + (IIf(dt.Rows(dato_activo)("Merc45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc45"))) + (IIf(dt.Rows(dato_activo)("Merc50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc50"))) + (IIf(dt.Rows(dato_activo)("Merc55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc55"))) + (IIf(dt.Rows(dato_activo)("Merc60") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc60"))), 0)
            ' Population to band 60, the last total that leaves out the 9999 row.
            dr("Pob60") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))) + (IIf(dt.Rows(dato_activo)("Pob55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob55"))) + (IIf(dt.Rows(dato_activo)("Pob60") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob60")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))) + (IIf(dt.Rows(dato_activo)("Pob55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob55"))) + (IIf(dt.Rows(dato_activo)("Pob60") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob60"))), 0))

            ' The last band adds all thirteen bands. PorcenMercMas60 and PorcenPobMas60 are
            ' therefore the sum of every share read for the brand. They reach 1 only when the
            ' source shares for that brand add up to 100.
            dr("PorcenMercMas60") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc50").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc55") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc55").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMerc60") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMerc60").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenMercMas60") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenMercMas60").ToString()))), 2) / 100
            ' Total population share over all thirteen bands. For example, shares summing to
            ' 99.996 round to 100 and are stored as 1.
            dr("PorcenPobMas60") = Math.Round(Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob5") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob5").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob10") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob10").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob15") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob15").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob20") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob20").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob25") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob25").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob30") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob30").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob35") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob35").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob40") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob40").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob45") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob45").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob50") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob50").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob55") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob55").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPob60") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPob60").ToString()))) + Convert.ToDouble(IIf(dt.Rows(dato_activo)("PorcenPobMas60") Is DBNull.Value, 0, (dt.Rows(dato_activo)("PorcenPobMas60").ToString()))), 2) / 100
            ' Total of mmes over every band read for the brand, formatted as a grouped integer
            ' like the other Merc columns.
            dr("MercMas60") = FormatNumber((IIf(dt.Rows(dato_activo)("Merc5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc5"))) + (IIf(dt.Rows(dato_activo)("Merc10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc10"))) + (IIf(dt.Rows(dato_activo)("Merc15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc15"))) + (IIf(dt.Rows(dato_activo)("Merc20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc20"))) + (IIf(dt.Rows(dato_activo)("Merc25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc25"))) + (IIf(dt.Rows(dato_activo)("Merc30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc30"))) + (IIf(dt.Rows(dato_activo)("Merc35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc35"))) + (IIf(dt.Rows(dato_activo)("Merc40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc40"))) + (IIf(dt.Rows(dato_activo)("Merc45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc45"))) + (IIf(dt.Rows(dato_activo)("Merc50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc50"))) + (IIf(dt.Rows(dato_activo)("Merc55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc55"))) + (IIf(dt.Rows(dato_activo)("Merc60") Is DBNull.Value, 0, dt.Rows(dato_activo)("Merc60"))) + (IIf(dt.Rows(dato_activo)("MercMas60") Is DBNull.Value, 0, dt.Rows(dato_activo)("MercMas60"))), 0)
            ' Total population over every band read for the brand, in millions or in full, by the
            ' same rule as the other Pob columns.
            dr("PobMas60") = If(mostrarEnMillones = True, FormatNumber(((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))) + (IIf(dt.Rows(dato_activo)("Pob55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob55"))) + (IIf(dt.Rows(dato_activo)("Pob60") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob60"))) + (IIf(dt.Rows(dato_activo)("PobMas60") Is DBNull.Value, 0, dt.Rows(dato_activo)("PobMas60")))) / 1000000, 1), FormatNumber((IIf(dt.Rows(dato_activo)("Pob5") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob5"))) + (IIf(dt.Rows(dato_activo)("Pob10") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob10"))) + (IIf(dt.Rows(dato_activo)("Pob15") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob15"))) + (IIf(dt.Rows(dato_activo)("Pob20") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob20"))) + (IIf(dt.Rows(dato_activo)("Pob25") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob25"))) + (IIf(dt.Rows(dato_activo)("Pob30") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob30"))) + (IIf(dt.Rows(dato_activo)("Pob35") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob35"))) + (IIf(dt.Rows(dato_activo)("Pob40") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob40"))) + (IIf(dt.Rows(dato_activo)("Pob45") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob45"))) + (IIf(dt.Rows(dato_activo)("Pob50") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob50"))) + (IIf(dt.Rows(dato_activo)("Pob55") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob55"))) + (IIf(dt.Rows(dato_activo)("Pob60") Is DBNull.Value, 0, dt.Rows(dato_activo)("Pob60"))) + (IIf(dt.Rows(dato_activo)("PobMas60") Is DBNull.Value, 0, dt.Rows(dato_activo)("PobMas60"))), 0))


            ' Added only after every column is filled, so a conversion that throws partway leaves
            ' this row out of dtPorc.
            dtPorc.Rows.Add(dr)

        Next

        ' The cumulative table goes in second, so it is table 1 of the result.
        dsCobertura.Tables.Add(dtPorc)

        ' An empty source table still yields both tables with their full columns and no rows. A
        ' dsInicial with no tables fails at the first Select.
        Return dsCobertura

    End Function


End Class
