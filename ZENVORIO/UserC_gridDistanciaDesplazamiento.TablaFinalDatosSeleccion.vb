Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports ZENVORIO.Declaraciones
Imports System.Math
Imports DevExpress.XtraGrid.Views.Base

Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Runtime
Imports DevExpress.XtraCharts.Designer
Imports Microsoft.SqlServer.Server
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Data.SqlClient
Imports PELRAVEL_Base


Partial Public Class UserC_gridDistanciaDesplazamiento
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds the grid data from dsInicial.Tables(0). Each row of that table holds one brand's
    ''' figures for one radio band, in the columns marca, radio, porMercado, por, mmes and
    ''' población. The result is a DataSet with two tables. The first holds the raw per-band values
    ''' for each brand. The second holds the same brands with every value cumulated outward from 5
    ''' km. Each call also queries the competitor list through WebDs.MyReader.
    ''' </summary>
    Private Function ConstruirTablaFinal_DatosSeleccion(ByVal dsInicial As DataSet) As DataSet
        ' ds is the value returned to the caller. dtInicial is added to it before dtFinal, so the
        ' raw table sits at position 0 and the cumulative table at position 1. Neither table gets
        ' a TableName before it is added, and the shown code relies only on that order to tell
        ' them apart.
        Dim ds As New DataSet
        ' dtInicial gets one row per brand that has data in dsInicial. Each row holds every band's
        ' values as the source gives them, and the numeric columns are Double so the cumulative
        ' pass can add them as numbers.
        Dim dtInicial As New DataTable
        ' dtFinal stays empty until dtInicial is complete, because each of its rows is computed
        ' from the dtInicial row at the same position.
        Dim dtFinal As New DataTable

        ' Competitor brands are those in Cobertura_Marcas_GeoRedes that also appear in
        ' usrMarcasCompetenciaOnline for this UserInfo's IdUser, PassUser, Product and DataBase.
        ' The sales brand is excluded by its exact name. Single quotes in each value are doubled
        ' so an apostrophe does not end the SQL literal early. "order by 1" sorts by marca, and
        ' that sets the order of the competitor rows in both output tables.
        Dim dsMarcas As DataSet = WebDs.MyReader("Select distinct g.marca " & _
                                           " from dbo.Cobertura_Marcas_GeoRedes g,administracionOnline.dbo.usrMarcasCompetenciaOnline m " & _
                                           " where g.MARCA <> '" & Replace(UserInfo.NombreMarcaVentas, "'", "''") & "' and g.MARCA=m.MARCA " & _
                                            " and m.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                                            " and m.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                                            " and m.Product='" & Replace(UserInfo.Product, "'", "''") & "' " & _
                                            " and m.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & _
                                           " order by 1 ", True, "<READER_KEY_PLACEHOLDER>", "Table", UserInfo.DataBase)

        ' strMarcas gathers the same names as listaMarcas, each wrapped in single quotes and
        ' joined by commas. For example, a sales brand A with competitors B and C gives
        ' 'A','B','C'.
        Dim strMarcas As String = ""
        ' listaMarcas decides which brands are looked up in dsInicial and in what order: the sales
        ' brand first, then competitors in query order.
        Dim listaMarcas As New List(Of String)
        ' The sales brand always enters listaMarcas first, ahead of every competitor. Its KIA
        ' value is mapped the same way a competitor's is. The sales brand's own row, however, is
        ' built further down from the unmapped NombreMarcaVentas.
        Select Case UserInfo.NombreMarcaVentas
            ' Only the value KIA is renamed. A sales brand already stored as KIA MOTORS falls to
            ' Case Else and ends with the same text in listaMarcas, so both spellings produce the
            ' same first entry.
            Case "KIA"
                ' The KIA branch uses the same quoted form as Case Else, so the layout of
                ' strMarcas does not depend on which branch ran.
                strMarcas += "'KIA MOTORS'"
                ' Here listaMarcas(0) becomes KIA MOTORS while NombreMarcaVentas stays KIA, so the
                ' equality check in the competitor loop does not skip this entry. It is looked up
                ' in dsInicial as KIA MOTORS, and any rows found under that name give a further
                ' upper-cased row after the sales row, which is built from rows under KIA.
                listaMarcas.Add("KIA MOTORS")
            Case Else
                ' Any other sales brand name goes between the quotes as it stands, with no
                ' mapping.
                strMarcas += "'" & UserInfo.NombreMarcaVentas & "'"
                ' This entry holds the same text as NombreMarcaVentas, and that equality is what
                ' lets the competitor loop recognise the entry and skip it.
                listaMarcas.Add(UserInfo.NombreMarcaVentas)

        End Select


        ' The result is read by the name "Table", the same string passed to MyReader.
        ' DataTableCollection returns Nothing for a name it does not hold, so changing only one of
        ' the two ends in a NullReferenceException here. With no competitor rows the loop does not
        ' run, and only the sales brand can appear.
        For f As Integer = 0 To dsMarcas.Tables("Table").Rows.Count - 1
            ' The sales brand is appended before this loop, so strMarcas already holds at least
            ' one quoted name here. As a result, every competitor is preceded by a comma.
            If strMarcas.Length > 0 Then
                ' The comma goes before each new name and never after the last one, so the list
                ' ends with a closing quote and not a separator.
                strMarcas += ","
            End If
            ' A name returned as "KIA" is stored as "KIA MOTORS", and that is the text later
            ' searched in dsInicial. Nothing removes duplicates after this mapping. A result
            ' holding both "KIA" and "KIA MOTORS" puts that name in the list twice, and it gets
            ' two identical rows.
            Select Case dsMarcas.Tables("Table").Rows(f).Item("marca").ToString
                ' The selector reads marca through ToString, so a DBNull marca becomes empty text,
                ' falls to Case Else and is listed as an empty name.
                Case "KIA"
                    strMarcas += "'KIA MOTORS'"
                    listaMarcas.Add("KIA MOTORS")
                Case Else
                    ' Case Else reads the same cell again through ToString, so the quoted text and
                    ' the list entry carry the very name the selector tested.
                    strMarcas += "'" & dsMarcas.Tables("Table").Rows(f).Item("marca").ToString & "'"
                    ' The name is added without trimming or any change of case. The loop that
                    ' fills dtInicial searches dsInicial with this text and upper-cases it only
                    ' for the shown name.
                    listaMarcas.Add(dsMarcas.Tables("Table").Rows(f).Item("marca").ToString)
            End Select

        Next


        ' dtInicial keeps each band's raw, non-cumulative values. Each band has a market count, a
        ' population count and the two shares, for thirteen bands in all, with 9999 stored as
        ' Mas60. A band the source lacks stays DBNull, and the second table reads that as 0. A new
        ' band needs columns here, a Case in both band loops, columns in dtFinal and a term in
        ' every later sum.
        dtInicial.Columns.Add("MarcaSeleccion", GetType(String))
        ' Because the column is Double, the text the band loops assign is parsed back into a
        ' number on assignment. Text that does not parse fails at that point, not later in the
        ' sums.
        dtInicial.Columns.Add("Merc5Seleccion", GetType(Double))
        ' Pob5Seleccion is the only population term in dtFinal's 5 km step, so that step shows
        ' this band alone, formatted with no decimals.
        dtInicial.Columns.Add("Pob5Seleccion", GetType(Double))
        ' Shares stay in the source's units here, and only dtFinal divides by 100. For example,
        ' 12.5 in this column becomes 0.125 there.
        dtInicial.Columns.Add("PorcenMerc5Seleccion", GetType(Double))
        ' A DBNull population share here counts as 0 in every population share total of dtFinal,
        ' from 5 km outward.
        dtInicial.Columns.Add("PorcenPob5Seleccion", GetType(Double))
        ' The 10 km group repeats the 5 km layout of count, population, market share and
        ' population share. Band columns differ only in the number inside the name, and that is
        ' how both band loops and every sum line find them.
        dtInicial.Columns.Add("Merc10Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob10Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc10Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob10Seleccion", GetType(Double))
        ' No reader in the shown code takes these columns by position. The band loops and the sums
        ' all use names, so the order of these Add calls affects only the column order of the
        ' table.
        dtInicial.Columns.Add("Merc15Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob15Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc15Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob15Seleccion", GetType(Double))
        ' The 20 km group is read by ten cumulative steps in dtFinal, from 20 km through Mas60.
        dtInicial.Columns.Add("Merc20Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob20Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc20Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob20Seleccion", GetType(Double))
        ' A band that no source row supplies keeps DBNull even when other bands of the same brand
        ' are filled. For example, a brand with rows only for 5, 10 and 30 has empty 15, 20 and 25
        ' groups.
        dtInicial.Columns.Add("Merc25Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob25Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc25Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob25Seleccion", GetType(Double))
        ' These shares belong to one band only. The running share up to 30 km exists only in
        ' dtFinal.
        dtInicial.Columns.Add("Merc30Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob30Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc30Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob30Seleccion", GetType(Double))
        ' The counts are Doubles, so fractional mmes or población values are kept as given. They
        ' lose their decimals only when dtFinal formats the totals.
        dtInicial.Columns.Add("Merc35Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob35Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc35Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob35Seleccion", GetType(Double))
        ' Each band Case sets all four columns of its group together. In any row the function
        ' returns, a group is therefore either wholly filled or wholly DBNull.
        dtInicial.Columns.Add("Merc40Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob40Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc40Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob40Seleccion", GetType(Double))
        ' The 45 km group feeds five steps: 45, 50, 55 and 60 km, and Mas60.
        dtInicial.Columns.Add("Merc45Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob45Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc45Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob45Seleccion", GetType(Double))
        ' The same names exist in dtFinal with another meaning. Here Merc50Seleccion is one band's
        ' count, while in dtFinal it is the total of the ten bands from 5 to 50.
        dtInicial.Columns.Add("Merc50Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob50Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc50Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob50Seleccion", GetType(Double))
        ' The 55 km group enters only three cumulative steps: 55 km, 60 km and Mas60.
        dtInicial.Columns.Add("Merc55Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob55Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc55Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob55Seleccion", GetType(Double))
        ' 60 km is the last bounded band, and its group enters only the 60 km and Mas60 steps.
        dtInicial.Columns.Add("Merc60Seleccion", GetType(Double))
        dtInicial.Columns.Add("Pob60Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMerc60Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenPob60Seleccion", GetType(Double))
        ' The Mas60 group is filled from source rows whose radio is 9999. It is read by one step
        ' only, the Mas60 total.
        dtInicial.Columns.Add("MercMas60Seleccion", GetType(Double))
        dtInicial.Columns.Add("PobMas60Seleccion", GetType(Double))
        dtInicial.Columns.Add("PorcenMercMas60Seleccion", GetType(Double))
        ' With this group the table has 53 columns: the name plus four for each of the thirteen
        ' bands.
        dtInicial.Columns.Add("PorcenPobMas60Seleccion", GetType(Double))


        '--------------------------------------'--------------------------------------'--------------------------------------
        '--------------------------------------'--------------------------------------'--------------------------------------
        'TABLA DATOS SELECCIONA CADA UNA DE LAS MARCAS Y ARMA DATOS ORIENTADOS A MARCA DE VENTAS
        '--------------------------------------'--------------------------------------'--------------------------------------
        '--------------------------------------'--------------------------------------'--------------------------------------

        Dim Datos_Marca_Seleccion() As DataRow = dsInicial.Tables(0).Select("marca = '" & Replace(UserInfo.NombreMarcaVentas, "'", "''") & "'")

        ' The sales brand row is added only if dsInicial has data for it. It is always added
        ' before any competitor, so when present it is row 0 of both tables. The filter uses
        ' NombreMarcaVentas as stored, without the KIA mapping applied to listaMarcas.
        If Datos_Marca_Seleccion.Length > 0 Then
            ' NewRow gives a row with this table's schema that is not yet in the table. Each band
            ' column starts as DBNull, and only bands found in the source get values.
            Dim rowT As DataRow = dtInicial.NewRow
            ' The shown name is the marca of the first matched row, spelled as dsInicial has it.
            ' Competitor names are upper-cased below, but this one is not.
            rowT.Item("MarcaSeleccion") = Datos_Marca_Seleccion(0).Item("marca").ToString
            ' Each matched row carries one band for the sales brand. All of them fill the same
            ' output row.
            For k As Integer = 0 To Datos_Marca_Seleccion.Length - 1
                ' Bands are matched on the text of radio, so the source must render exactly "5",
                ' "10" through "60", or "9999". A value such as "5.0" matches no case, and its
                ' band stays DBNull. Source rows may arrive in any order. If two rows share a
                ' radio, the later one overwrites the earlier one.
                Select Case Datos_Marca_Seleccion(k).Item("radio").ToString
                    ' Radio 5 is the innermost band. Its four values enter all thirteen cumulative
                    ' steps of dtFinal, so a wrong value here shifts every figure of this brand
                    ' there.
                    Case "5"
                        ' porMercado feeds the market share, por the population share, mmes the
                        ' market count and población the population. These names, including the
                        ' accented "población", must match dsInicial exactly, or the Item lookup
                        ' throws.
                        rowT.Item("PorcenMerc5Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        ' The value passes through ToString before the Double column parses it. A
                        ' DBNull source field becomes empty text, which a Double column cannot
                        ' store, so the assignment throws an ArgumentException instead of leaving
                        ' the band empty.
                        rowT.Item("PorcenPob5Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        ' For example, mmes 1250 is stored here as 1250 and appears as dtFinal's 5
                        ' km count, as text with the culture's digit grouping.
                        rowT.Item("Merc5Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob5Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '----------------------------------------------------------------------------------------
                    Case "10"
                        ' Radio 10 enters twelve steps, every one except 5 km, so it never changes
                        ' the 5 km figures.
                        rowT.Item("PorcenMerc10Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob10Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc10Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob10Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString

                        '----------------------------------------------------------------------------------------
                    Case "15"
                        ' Radio 15 enters eleven steps, from 15 km through Mas60. Its values are
                        ' the third term of each of those sums.
                        rowT.Item("PorcenMerc15Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob15Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc15Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob15Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        ' '-------------------------------------------------------------------------------------------------------------------
                    Case "20"

                        ' Radio 20 enters ten steps. A PorcenMerc20 of 3 raises each of those ten
                        ' market shares by 0.03, apart from the rounding done at each step.
                        rowT.Item("PorcenMerc20Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob20Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc20Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob20Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "25"
                        ' Radio 25 enters nine steps, from 25 km through Mas60. If this band has
                        ' no source row, the 20 km and 25 km totals of this brand come out equal.
                        rowT.Item("PorcenMerc25Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob25Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc25Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob25Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        ' '-------------------------------------------------------------------------------------------------------------------
                    Case "30"
                        ' Radio 30 enters eight steps. With bands 5 to 25 missing and porMercado 6
                        ' here, dtFinal's market shares read 0 up to 25 km and 0.06 from 30 km on.
                        rowT.Item("PorcenMerc30Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob30Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc30Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob30Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        ' '-------------------------------------------------------------------------------------------------------------------
                    Case "35"
                        ' Radio 35 enters seven steps. Its count adds to the six inner counts: for
                        ' example, 600 reached at 30 km plus mmes 150 here gives 750 at 35 km.
                        rowT.Item("PorcenMerc35Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob35Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc35Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob35Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "40"
                        ' Radio 40 enters six steps, from 40 km through Mas60, and is the eighth
                        ' of the terms added in each of them.
                        rowT.Item("PorcenMerc40Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob40Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc40Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob40Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "45"
                        ' Radio 45 enters five steps. A población of 20000 here adds 20,000 to the
                        ' population totals at 45, 50, 55 and 60 km and at Mas60.
                        rowT.Item("PorcenMerc45Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob45Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc45Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob45Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "50"
                        ' Radio 50 enters four steps: 50, 55 and 60 km, and Mas60.
                        rowT.Item("PorcenMerc50Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob50Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc50Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob50Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "55"
                        ' Radio 55 enters three steps: 55 km, 60 km and Mas60.
                        rowT.Item("PorcenMerc55Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob55Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc55Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob55Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "60"
                        ' Radio 60 enters two steps, 60 km and Mas60. It is the outermost band
                        ' that the 60 km totals include.
                        rowT.Item("PorcenMerc60Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        rowT.Item("PorcenPob60Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("Merc60Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("Pob60Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                    Case "9999"
                        ' The radio value 9999 fills the Mas60 columns, and it is the last band
                        ' added in the cumulative totals.
                        rowT.Item("PorcenMercMas60Seleccion") = Datos_Marca_Seleccion(k).Item("porMercado").ToString
                        ' The Mas60 values stay apart from the 60 km band, so dtFinal's 60 km
                        ' totals never include them.
                        rowT.Item("PorcenPobMas60Seleccion") = Datos_Marca_Seleccion(k).Item("por").ToString
                        rowT.Item("MercMas60Seleccion") = Datos_Marca_Seleccion(k).Item("mmes").ToString
                        rowT.Item("PobMas60Seleccion") = Datos_Marca_Seleccion(k).Item("población").ToString
                        '-------------------------------------------------------------------------------------------------------------------
                End Select
            Next
            ' The row is added once, after all of its bands are filled. Bands with no source row
            ' stay DBNull.
            dtInicial.Rows.Add(rowT)
        End If


        ' Competitors follow in listaMarcas order, which is the query's order by marca.
        For k As Integer = 0 To listaMarcas.Count - 1

            ' For a sales brand other than KIA, listaMarcas(0) holds the same text as
            ' NombreMarcaVentas. This skip stops that brand, already added above, from getting a
            ' second row. The comparison is on the exact text, including case.
            If listaMarcas(k).ToString = UserInfo.NombreMarcaVentas Then
                ' Continue For moves straight to the next entry, so the skipped brand gets neither
                ' a second lookup nor a second row.
                Continue For
            End If
            ' marcaAct is used only for the lookup. The shown name is taken from listaMarcas(k)
            ' again and upper-cased, so the two differ at most in case.
            Dim marcaAct As String = listaMarcas(k).ToString
            ' The lookup uses the name as listed, after the KIA mapping. A competitor with no rows
            ' in dsInicial gets no row in either table.
            Dim Datos_Marca_Seleccionada() As DataRow = dsInicial.Tables(0).Select("marca = '" & Replace(marcaAct, "'", "''") & "'")

            ' A competitor with no matches is passed over without a placeholder row. dtInicial can
            ' therefore hold fewer rows than listaMarcas has entries.
            If Datos_Marca_Seleccionada.Length > 0 Then


                ' Each competitor gets a fresh row, so no band value carries over from the
                ' previous brand. Bands this competitor lacks stay DBNull.
                Dim rowT As DataRow = dtInicial.NewRow
                ' Competitor names are upper-cased for display. The lookup above used the name as
                ' listed, so case affects only what is shown.
                rowT.Item("MarcaSeleccion") = listaMarcas(k).ToString.ToUpper
                ' All matched source rows of this competitor fill this one row, in whatever order
                ' Select returned them.
                For i As Integer = 0 To Datos_Marca_Seleccionada.Length - 1
                    ' This Select block maps radios to groups the same way as the sales brand's
                    ' block. If only one of them is changed, the sales brand and the competitors
                    ' would hold different bands under the same columns.
                    Select Case Datos_Marca_Seleccionada(i).Item("radio").ToString
                        ' As an example, a competitor row with radio 5 and porMercado 4.2 sets
                        ' PorcenMerc5Seleccion to 4.2, and dtFinal's 5 km market share becomes
                        ' 0.042.
                        Case "5"
                            rowT.Item("PorcenMerc5Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob5Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc5Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob5Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '----------------------------------------------------------------------------------------
                        Case "10"
                            ' Continuing that example, porMercado 2.3 at radio 10 makes dtFinal's
                            ' 10 km market share Round(4.2 + 2.3, 2) / 100, which is 0.065.
                            rowT.Item("PorcenMerc10Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob10Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc10Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob10Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString

                            '----------------------------------------------------------------------------------------
                        Case "15"
                            ' A competitor with rows for radio 15 only shows 0 at 5 and 10 km in
                            ' dtFinal, and the 15 km values from 15 km on.
                            rowT.Item("PorcenMerc15Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob15Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc15Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob15Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            ' '-------------------------------------------------------------------------------------------------------------------
                        Case "20"

                            ' With mmes 100 and 120 on two radio 20 rows, the one later in
                            ' Select's order stays. In that case 120 is what dtFinal adds from 20
                            ' km on.
                            rowT.Item("PorcenMerc20Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob20Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc20Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob20Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "25"
                            ' A población of 18000 at radio 25 raises this competitor's population
                            ' totals from 25 km through Mas60 by 18,000 each.
                            rowT.Item("PorcenMerc25Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob25Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc25Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob25Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            ' '-------------------------------------------------------------------------------------------------------------------
                        Case "30"
                            ' The competitor's shares are taken as the source computed them. This
                            ' loop does not relate them to the sales brand's shares.
                            rowT.Item("PorcenMerc30Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob30Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc30Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob30Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            ' '-------------------------------------------------------------------------------------------------------------------
                        Case "35"
                            ' If a competitor has porMercado 1 in each band from 5 to 30 and 2
                            ' here, its 35 km market share in dtFinal is 0.08.
                            rowT.Item("PorcenMerc35Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob35Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc35Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob35Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "40"
                            ' A competitor row at radio 40 with mmes 0 stores 0, not DBNull. Both
                            ' count as 0 in dtFinal, so the totals cannot tell them apart.
                            rowT.Item("PorcenMerc40Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob40Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc40Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob40Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "45"
                            ' A competitor with mmes 300 at radio 45 and no other bands shows
                            ' counts of 0 up to 40 km and 300 from 45 km through Mas60.
                            rowT.Item("PorcenMerc45Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob45Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc45Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob45Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "50"
                            ' A competitor's radio 50 values enter four of its totals: 50, 55 and
                            ' 60 km, and Mas60.
                            rowT.Item("PorcenMerc50Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob50Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc50Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob50Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "55"
                            ' A población of 5000 at radio 55 adds 5,000 to the competitor's 55
                            ' km, 60 km and Mas60 populations.
                            rowT.Item("PorcenMerc55Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob55Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc55Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob55Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "60"
                            ' A competitor's radio 60 values are the last ones its 60 km totals
                            ' include.
                            rowT.Item("PorcenMerc60Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPob60Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("Merc60Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("Pob60Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                        Case "9999"
                            ' A competitor's Mas60 values enter only its Mas60 totals, so its 60
                            ' km figures leave them out.
                            rowT.Item("PorcenMercMas60Seleccion") = Datos_Marca_Seleccionada(i).Item("porMercado").ToString
                            rowT.Item("PorcenPobMas60Seleccion") = Datos_Marca_Seleccionada(i).Item("por").ToString
                            rowT.Item("MercMas60Seleccion") = Datos_Marca_Seleccionada(i).Item("mmes").ToString
                            rowT.Item("PobMas60Seleccion") = Datos_Marca_Seleccionada(i).Item("población").ToString
                            '-------------------------------------------------------------------------------------------------------------------
                    End Select
                Next

                ' A competitor row is added only when at least one source row matched its name.
                dtInicial.Rows.Add(rowT)
            End If


        Next

        ' dtInicial becomes table 0 of the result, holding the raw per-band values that dtFinal is
        ' built from.
        ds.Tables.Add(dtInicial)


        '--------------------------------------'--------------------------------------'--------------------------------------
        '--------------------------------------'--------------------------------------'--------------------------------------
        'TABLA PARA SABER LA SUMA DE LOS VALORES CADA VEZ QUE SE SELECCIONE EL RADIO
        '--------------------------------------'--------------------------------------'--------------------------------------
        '--------------------------------------'--------------------------------------'--------------------------------------

        dtFinal.Columns.Add("MarcaSeleccion", GetType(String))
        ' In this table the share columns are Double, but the market and population counts are
        ' String because they receive FormatNumber text. Column order also differs from dtInicial,
        ' so both tables must be addressed by column name. A grid that sorts these count columns
        ' compares text, so "10,000" sorts before "9".
        dtFinal.Columns.Add("PorcenMerc5Seleccion", GetType(Double))
        ' The share columns hold fractions, not percentages. For example, a source share of 25
        ' becomes 0.25 here.
        dtFinal.Columns.Add("PorcenPob5Seleccion", GetType(Double))
        ' Counts are stored as the text FormatNumber returns, such as 1,250. To reuse one as a
        ' number, it has to be parsed under the culture that formatted it.
        dtFinal.Columns.Add("Merc5Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob5Seleccion", GetType(String))
        ' From the 10 km group on, each column is a running total. For example,
        ' PorcenMerc10Seleccion covers bands 5 and 10 together.
        dtFinal.Columns.Add("PorcenMerc10Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob10Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc10Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob10Seleccion", GetType(String))
        ' The 15 km columns cover three bands: 5, 10 and 15.
        dtFinal.Columns.Add("PorcenMerc15Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob15Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc15Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob15Seleccion", GetType(String))
        ' The 20 km columns cover four bands: 5, 10, 15 and 20.
        dtFinal.Columns.Add("PorcenMerc20Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob20Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc20Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob20Seleccion", GetType(String))
        ' The 25 km columns cover five bands, from 5 through 25.
        dtFinal.Columns.Add("PorcenMerc25Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob25Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc25Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob25Seleccion", GetType(String))
        ' The 30 km columns cover six bands, from 5 through 30.
        dtFinal.Columns.Add("PorcenMerc30Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob30Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc30Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob30Seleccion", GetType(String))
        ' The 35 km columns cover seven bands, from 5 through 35.
        dtFinal.Columns.Add("PorcenMerc35Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob35Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc35Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob35Seleccion", GetType(String))
        ' The 40 km columns cover eight bands, from 5 through 40.
        dtFinal.Columns.Add("PorcenMerc40Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob40Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc40Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob40Seleccion", GetType(String))
        ' The 45 km columns cover nine bands, from 5 through 45.
        dtFinal.Columns.Add("PorcenMerc45Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob45Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc45Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob45Seleccion", GetType(String))
        ' The 50 km columns cover ten bands, from 5 through 50.
        dtFinal.Columns.Add("PorcenMerc50Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob50Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc50Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob50Seleccion", GetType(String))
        ' The 55 km columns cover eleven bands, from 5 through 55.
        dtFinal.Columns.Add("PorcenMerc55Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob55Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc55Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob55Seleccion", GetType(String))
        ' The 60 km columns cover twelve bands, every band except Mas60.
        dtFinal.Columns.Add("PorcenMerc60Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPob60Seleccion", GetType(Double))
        dtFinal.Columns.Add("Merc60Seleccion", GetType(String))
        dtFinal.Columns.Add("Pob60Seleccion", GetType(String))
        ' The Mas60 columns are the only ones in this table that include the radio 9999 rows.
        dtFinal.Columns.Add("PorcenMercMas60Seleccion", GetType(Double))
        dtFinal.Columns.Add("PorcenPobMas60Seleccion", GetType(Double))
        dtFinal.Columns.Add("MercMas60Seleccion", GetType(String))
        ' dtFinal now has the same 53 names as dtInicial, so each step reads its bands and writes
        ' its result under matching names.
        dtFinal.Columns.Add("PobMas60Seleccion", GetType(String))

        ' dtFinal gets one row per dtInicial row, in the same order, so row i in both tables is
        ' the same brand.
        For i As Integer = 0 To dtInicial.Rows.Count - 1
            ' Every column of this row is assigned below. Unlike dtInicial, dtFinal therefore
            ' holds no DBNull in its band columns.
            Dim Row As DataRow = dtFinal.NewRow()
            ' MarcaSeleccion is copied unchanged. Every other column in this row is cumulative
            ' from 5 km outward.
            Row.Item("MarcaSeleccion") = dtInicial.Rows(i).Item("MarcaSeleccion").ToString()

            ' Primera suma
            Row.Item("PorcenMerc5Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)), 2) / 100
            ' With por 8.5 at 5 km the value is Round(8.5, 2) / 100, which is 0.085. Rounding
            ' happens before the division, so results carry at most four decimals. Math.Round's
            ' default rule sends an exact midpoint to the even digit.
            Row.Item("PorcenPob5Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)), 2) / 100
            ' The count is turned into text by FormatNumber with no decimals, using the current
            ' culture's digit grouping. For example, 2034.6 becomes "2,035" under an English
            ' culture.
            Row.Item("Merc5Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")), 0)
            ' A band missing from the source shows as "0" here, not as an empty cell.
            Row.Item("Pob5Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Segunda suma
            Row.Item("PorcenMerc10Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)), 2) / 100
            ' From 10 km on, each column adds every band up to and including its own. As long as
            ' the band values are not negative, the figures never drop as the radius grows. For
            ' example, 5 km = 12.3 and 10 km = 7.456 give 0.123 at 5 km and 0.1976 at 10 km. Each
            ' step is summed again from the raw bands, not from the previous rounded result, so
            ' rounding error does not carry from one step to the next.
            Row.Item("PorcenPob10Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)), 2) / 100
            ' Adding the two IIf results adds two Objects. That is late-bound and compiles only
            ' with Option Strict Off, and the runtime picks the numeric type: two missing bands
            ' give 0 + 0 as an Integer, and any Double band makes the sum a Double. IIf evaluates
            ' both of its branches, so the column is read even when it holds DBNull. Only the
            ' chosen branch enters the sum, and the DBNull test is what keeps a missing band out
            ' of the addition.
            Row.Item("Merc10Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")), 0)
            ' Population counts accumulate the same way as market counts. A brand with no rows for
            ' 5 and 10 km shows "0" here.
            Row.Item("Pob10Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Tercera suma
            Row.Item("PorcenMerc15Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)), 2) / 100
            ' A band with no source row is DBNull in dtInicial and counts as 0, so a gap repeats
            ' the previous cumulative value instead of failing. For example, 5 km = 10, no 10 km
            ' row and 15 km = 4 give 0.1, 0.1 and 0.14 for the first three steps.
            Row.Item("PorcenPob15Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)), 2) / 100
            ' Market counts at 15 km add the first three bands before formatting, so the text is
            ' never summed.
            Row.Item("Merc15Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")), 0)
            ' The 15 km population adds three bands. For example, 1000 + 2500 + 4000 gives 7500,
            ' which shows as 7,500 with comma grouping.
            Row.Item("Pob15Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Cuarta suma
            Row.Item("PorcenMerc20Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)), 2) / 100
            ' Four population shares are summed and then rounded once. For example, 10.004 + 5.003
            ' + 2.001 + 1.001 = 18.009, which rounds to 18.01 and stores 0.1801. Rounding each
            ' band first would have given 18 and 0.18.
            Row.Item("PorcenPob20Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)), 2) / 100
            ' With mmes 100, 200, DBNull and 50 for 5, 10, 15 and 20 km, the terms are 100, 200, 0
            ' and 50, and the text is 350.
            Row.Item("Merc20Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")), 0)
            ' Population and market count at a given step always cover the same range of radios,
            ' so both 20 km figures use the same four bands.
            Row.Item("Pob20Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Quinta suma
            Row.Item("PorcenMerc25Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)), 2) / 100
            ' Each step lists every earlier band explicitly. A new band placed between two
            ' existing ones must be added as a term to every later step, in the share, Merc and
            ' Pob lines alike.
            Row.Item("PorcenPob25Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)), 2) / 100
            ' The 25 km count adds five terms. A brand with no count at any of those radios gets
            ' the text 0.
            Row.Item("Merc25Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")), 0)
            ' Like the count, the 25 km population reads the raw Double values of dtInicial, not
            ' the text already written for 20 km.
            Row.Item("Pob25Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Sexta suma
            Row.Item("PorcenMerc30Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)), 2) / 100
            ' Six population shares are added. For example, a sum of 41.126 rounds to 41.13 and is
            ' stored as 0.4113.
            Row.Item("PorcenPob30Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)), 2) / 100
            ' Six count terms are added, from 5 km through 30 km.
            Row.Item("Merc30Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")), 0)
            ' Six population terms are added. A brand whose source has only a Mas60 row shows 0
            ' here, and a value other than zero only in the Mas60 column.
            Row.Item("Pob30Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Séptima suma
            Row.Item("PorcenMerc35Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)), 2) / 100
            ' Seven population shares, from 5 through 35 km, are summed afresh from dtInicial.
            Row.Item("PorcenPob35Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)), 2) / 100
            ' FormatNumber receives the late-bound sum as an Object. With no decimals requested, a
            ' total such as 812.4 shows as 812.
            Row.Item("Merc35Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")), 0)
            ' The population text written for 30 km is never read back. This step adds the seven
            ' raw bands again.
            Row.Item("Pob35Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Octava suma
            Row.Item("PorcenMerc40Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc40Seleccion").ToString)), 2) / 100
            ' Eight population shares are added. A brand whose only data is at 40 km shows 0 up to
            ' 35 km, and that band's share from here on.
            Row.Item("PorcenPob40Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob40Seleccion").ToString)), 2) / 100
            ' If only the 40 km band has data, this total is that band alone. For example, DBNull
            ' from 5 to 35 km and 90 at 40 km give 90.
            Row.Item("Merc40Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc40Seleccion")), 0)
            ' Eight population terms are added, from 5 through 40 km.
            Row.Item("Pob40Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob40Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Novena suma
            Row.Item("PorcenMerc45Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc45Seleccion").ToString)), 2) / 100
            ' A share total can pass 1 when the source bands add up to more than 100. For example,
            ' nine bands summing to 102.5 give 1.025.
            Row.Item("PorcenPob45Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob45Seleccion").ToString)), 2) / 100
            ' Nine count terms are added, from 5 km through 45 km.
            Row.Item("Merc45Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc40Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc45Seleccion")), 0)
            ' Nine population terms are added, from 5 km through 45 km.
            Row.Item("Pob45Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob40Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob45Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Decima suma
            Row.Item("PorcenMerc50Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc50Seleccion").ToString)), 2) / 100
            ' Ten population shares are added. Round keeps two decimals of the percentage sum, so
            ' 0.0001 is the finest step the stored fraction can show.
            Row.Item("PorcenPob50Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob50Seleccion").ToString)), 2) / 100
            ' Ten count terms are added, from 5 km through 50 km.
            Row.Item("Merc50Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc40Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc45Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc50Seleccion")), 0)
            ' Ten population terms are added, from 5 km through 50 km.
            Row.Item("Pob50Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob40Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob45Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob50Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Undécima suma
            Row.Item("PorcenMerc55Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc50Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc55Seleccion").ToString)), 2) / 100
            ' Eleven population shares are added, from 5 through 55 km.
            Row.Item("PorcenPob55Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob50Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob55Seleccion").ToString)), 2) / 100
            ' Eleven count terms are added, from 5 through 55 km.
            Row.Item("Merc55Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc40Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc45Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc50Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc55Seleccion")), 0)
            ' Eleven population terms are added, from 5 through 55 km.
            Row.Item("Pob55Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob40Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob45Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob50Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob55Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Duodécima suma
            Row.Item("PorcenMerc60Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc50Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc55Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc60Seleccion").ToString)), 2) / 100
            ' 60 km is the last bounded step. It adds the twelve bands from 5 to 60 and leaves out
            ' the 9999 band.
            Row.Item("PorcenPob60Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob50Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob55Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob60Seleccion").ToString)), 2) / 100
            ' Twelve count terms are added, without the Mas60 band. As long as the radio 9999
            ' count is not negative, the Mas60 count is at least this number.
            Row.Item("Merc60Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc40Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc45Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc50Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc55Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc60Seleccion")), 0)
            ' Twelve population terms are added, leaving out the radio 9999 band like the other 60
            ' km figures.
            Row.Item("Pob60Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob40Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob45Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob50Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob55Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob60Seleccion")), 0)
            '----------------------------------------------------------------------------------------
            ' Suma Mas de 60
            Row.Item("PorcenMercMas60Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc50Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc55Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMerc60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMerc60Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenMercMas60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenMercMas60Seleccion").ToString)), 2) / 100
            ' The Mas60 step adds all thirteen bands, so it is the brand's whole total. If the
            ' source shares of all bands add up to 100, this value is 1.
            Row.Item("PorcenPobMas60Seleccion") = Math.Round(Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob5Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob10Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob15Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob20Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob25Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob30Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob35Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob40Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob45Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob50Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob55Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPob60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPob60Seleccion").ToString)) + Convert.ToDouble(IIf(dtInicial.Rows(i).Item("PorcenPobMas60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PorcenPobMas60Seleccion").ToString)), 2) / 100
            ' The Mas60 count is the sum of every band's count, formatted the same way as the
            ' other counts.
            Row.Item("MercMas60Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Merc5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc5Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc10Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc15Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc20Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc25Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc30Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc35Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc40Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc45Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc50Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc55Seleccion")) + IIf(dtInicial.Rows(i).Item("Merc60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Merc60Seleccion")) + IIf(dtInicial.Rows(i).Item("MercMas60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("MercMas60Seleccion")), 0)
            ' This is the last column filled, and it adds all thirteen population bands. For
            ' example, 1000 in each band gives 13,000.
            Row.Item("PobMas60Seleccion") = FormatNumber(IIf(dtInicial.Rows(i).Item("Pob5Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob5Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob10Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob10Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob15Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob15Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob20Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob20Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob25Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob25Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob30Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob30Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob35Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob35Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob40Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob40Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob45Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob45Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob50Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob50Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob55Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob55Seleccion")) + IIf(dtInicial.Rows(i).Item("Pob60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("Pob60Seleccion")) + IIf(dtInicial.Rows(i).Item("PobMas60Seleccion") Is DBNull.Value, 0, dtInicial.Rows(i).Item("PobMas60Seleccion")), 0)

            ' The row is added only after all thirteen cumulative steps are filled.
            dtFinal.Rows.Add(Row)
        Next


        ' dtFinal is table 1 of the result, after the raw table.
        ds.Tables.Add(dtFinal)


        ' Both tables hold the same brands in the same order. Table 0 has raw per-band values with
        ' DBNull gaps. Table 1 has cumulative values with gaps read as 0.
        Return ds


    End Function
End Class
